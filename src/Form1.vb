''' <summary>
''' Lets the user draw a digit on a 4 by 6 grid of clickable panels and guesses which digit 0–5 it
''' is. It compares one number, the sum of column plus row over the red cells, against stored sample
''' scores. Form1_Load builds the grid and seeds sample scores for each digit; a click toggles a
''' cell between white and red, and a double click clears the grid. Button1 asks which digit is
''' drawn and saves the current score as a new sample of that digit. Button2 scores the grid the
''' same way and reports a digit whose stored score matches exactly. The grid panels, the per-digit
''' sample counts and the score table are form fields shared by these handlers.
''' </summary>
Public Class Form1

  Dim g As Graphics  'zmienna typu Grafika
  Dim h As Single    'zmienna pomocnicza na wysokosc obszaru graficznego
  Dim w As Single    'zmienna pomocnicza na szerokość obszaru graficznego
  ''' <summary>
  ''' Six rows by four columns, indexed (row, column), which is the transpose of MatrixPanel's
  ''' (column, row) layout.
  ''' </summary>
  Dim matrix(5, 3) As Boolean
  ''' <summary>
  ''' Grid cells indexed (column, row): four columns by six rows, created in Form1_Load.
  ''' </summary>
  Dim MatrixPanel(3, 5) As Panel
  ''' <summary>
  ''' For each digit and sample slot, marks which cells were red when that sample was saved; slots
  ''' run 0–10, matching matrixNET's second dimension.
  ''' </summary>
  Dim wymiary(5, 10, 3, 5) As Boolean
  ''' <summary>
  ''' Number of stored samples per digit 0–5; because slot 0 is never filled, this is also the slot
  ''' of the newest sample.
  ''' </summary>
  Dim iloscWzorow(5) As Integer
  ''' <summary>
  ''' Score of each stored sample, the sum of column plus row over its red cells; slots 1 to
  ''' iloscWzorow(d) hold digit d's samples.
  ''' </summary>
  Dim matrixNET(5, 10) As Integer

  Public Sub New()

    'Initializes the form

    InitializeComponent()

  End Sub

  Public Function fun_h() As Integer
    'the more the higher
    Return Me.Height
  End Function

  Public Function fun_w() As Integer
    'the more the wider
    Return Me.Width
  End Function

  Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    ' Each paint creates a new Graphics, so the previous one is disposed first and at most one is
    ' held at a time.
    If g IsNot Nothing Then g.Dispose()
    g = Me.CreateGraphics

    w = fun_w()
    h = fun_h()

  End Sub

  ''' <summary>
  ''' Writes one pattern into matrix row by row, with True marking a filled cell; every cell is set,
  ''' so no earlier pattern shows through.
  ''' </summary>
  Private Sub Zero()
    matrix(0, 0) = False
    matrix(0, 1) = True
    matrix(0, 2) = True
    matrix(0, 3) = False

    matrix(1, 0) = True
    matrix(1, 1) = False
    matrix(1, 2) = False
    matrix(1, 3) = True

    matrix(2, 0) = True
    matrix(2, 1) = False
    matrix(2, 2) = False
    matrix(2, 3) = True


    matrix(3, 0) = True
    matrix(3, 1) = False
    matrix(3, 2) = False
    matrix(3, 3) = True


    matrix(4, 0) = True
    matrix(4, 1) = False
    matrix(4, 2) = False
    matrix(4, 3) = True

    matrix(5, 0) = False
    matrix(5, 1) = True
    matrix(5, 2) = True
    matrix(5, 3) = False

  End Sub

  Private Sub Jeden()
    matrix(0, 0) = False
    matrix(0, 1) = False
    matrix(0, 2) = True
    matrix(0, 3) = False

    matrix(1, 0) = False
    matrix(1, 1) = False
    matrix(1, 2) = True
    matrix(1, 3) = False

    matrix(2, 0) = False
    matrix(2, 1) = False
    matrix(2, 2) = True
    matrix(2, 3) = False


    matrix(3, 0) = False
    matrix(3, 1) = False
    matrix(3, 2) = True
    matrix(3, 3) = False


    matrix(4, 0) = False
    matrix(4, 1) = False
    matrix(4, 2) = True
    matrix(4, 3) = False

    matrix(5, 0) = False
    matrix(5, 1) = False
    matrix(5, 2) = True
    matrix(5, 3) = False
  End Sub
  Private Sub Dwa()
    matrix(0, 0) = True
    matrix(0, 1) = True
    matrix(0, 2) = True
    matrix(0, 3) = False

    matrix(1, 0) = False
    matrix(1, 1) = False
    matrix(1, 2) = False
    matrix(1, 3) = True

    matrix(2, 0) = False
    matrix(2, 1) = False
    matrix(2, 2) = True
    matrix(2, 3) = False


    matrix(3, 0) = False
    matrix(3, 1) = True
    matrix(3, 2) = False
    matrix(3, 3) = False


    matrix(4, 0) = False
    matrix(4, 1) = True
    matrix(4, 2) = False
    matrix(4, 3) = False

    matrix(5, 0) = True
    matrix(5, 1) = True
    matrix(5, 2) = True
    matrix(5, 3) = True
  End Sub

  Private Sub Trzy()

    matrix(0, 0) = True
    matrix(0, 1) = True
    matrix(0, 2) = True
    matrix(0, 3) = False

    matrix(1, 0) = False
    matrix(1, 1) = False
    matrix(1, 2) = False
    matrix(1, 3) = True

    matrix(2, 0) = False
    matrix(2, 1) = True
    matrix(2, 2) = True
    matrix(2, 3) = True


    matrix(3, 0) = False
    matrix(3, 1) = False
    matrix(3, 2) = False
    matrix(3, 3) = True


    matrix(4, 0) = False
    matrix(4, 1) = False
    matrix(4, 2) = False
    matrix(4, 3) = True

    matrix(5, 0) = True
    matrix(5, 1) = True
    matrix(5, 2) = True
    matrix(5, 3) = False

  End Sub
  Private Sub Cztery()

    matrix(0, 0) = True
    matrix(0, 1) = False
    matrix(0, 2) = False
    matrix(0, 3) = False

    matrix(1, 0) = True
    matrix(1, 1) = False
    matrix(1, 2) = False
    matrix(1, 3) = False

    matrix(2, 0) = True
    matrix(2, 1) = False
    matrix(2, 2) = True
    matrix(2, 3) = False


    matrix(3, 0) = True
    matrix(3, 1) = True
    matrix(3, 2) = True
    matrix(3, 3) = True


    matrix(4, 0) = False
    matrix(4, 1) = False
    matrix(4, 2) = True
    matrix(4, 3) = False

    matrix(5, 0) = False
    matrix(5, 1) = False
    matrix(5, 2) = True
    matrix(5, 3) = False
  End Sub
  Private Sub Piec()
    matrix(0, 0) = True
    matrix(0, 1) = True
    matrix(0, 2) = True
    matrix(0, 3) = True

    matrix(1, 0) = True
    matrix(1, 1) = False
    matrix(1, 2) = False
    matrix(1, 3) = False

    matrix(2, 0) = True
    matrix(2, 1) = True
    matrix(2, 2) = True
    matrix(2, 3) = False


    matrix(3, 0) = False
    matrix(3, 1) = False
    matrix(3, 2) = False
    matrix(3, 3) = True


    matrix(4, 0) = False
    matrix(4, 1) = False
    matrix(4, 2) = False
    matrix(4, 3) = True

    matrix(5, 0) = True
    matrix(5, 1) = True
    matrix(5, 2) = True
    matrix(5, 3) = False
  End Sub

  ''' <summary>
  ''' Refresh invalidates and repaints the form, which runs Form1_Paint again so w and h follow the
  ''' new size.
  ''' </summary>
  Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    'Automatic refresh after resize
    Me.Refresh()
  End Sub

  Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim i, j, x, y As Integer


    'Initializes the square matrix
    x = 0
    y = 0

    ' Cell (i, j) sits at (i*50, j*50) inside Panel1, so the grid spans 200 by 300 pixels; for
    ' example, cell (2, 3) sits at (100, 150).
    For i = 0 To 3
      For j = 0 To 5

        MatrixPanel(i, j) = New Panel
        MatrixPanel(i, j).Width = 50
        MatrixPanel(i, j).Height = 50
        MatrixPanel(i, j).BackColor = Color.White
        MatrixPanel(i, j).Location = New Point(i * 50, j * 50)
        MatrixPanel(i, j).BorderStyle = BorderStyle.FixedSingle
        MatrixPanel(i, j).Text = "(" & i & "," & j & ")"
        Panel1.Controls.Add(MatrixPanel(i, j))

        ' All 24 cells share these two handlers, which find the clicked cell through sender.
        AddHandler MatrixPanel(i, j).Click, AddressOf MatrixPanel_Click
        AddHandler MatrixPanel(i, j).MouseDoubleClick, AddressOf MatrixPanel_DoubleClick

      Next
    Next

    ' Built-in samples. Slot 0 of each digit stays unused because Button1 raises the count before
    ' saving, so a digit with two samples uses slots 1 and 2.
    matrixNET(0, 1) = 48
    matrixNET(0, 2) = 64
    iloscWzorow(0) = 2


    matrixNET(1, 1) = 27
    matrixNET(1, 2) = 29
    iloscWzorow(1) = 2


    matrixNET(2, 1) = 45

    iloscWzorow(2) = 1


    matrixNET(3, 1) = 50
    matrixNET(3, 2) = 61
    iloscWzorow(3) = 2


    matrixNET(4, 1) = 38
    matrixNET(4, 2) = 44

    iloscWzorow(4) = 2

    matrixNET(5, 1) = 47
    matrixNET(5, 2) = 60

    iloscWzorow(5) = 2

  End Sub

  Private Sub MatrixPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    ' On Click change color
    Dim p As Panel = DirectCast(sender, Panel)

    ' Only red cells count toward a score in Button1 and Button2, so this toggle is what adds or
    ' removes a cell.
    If p.BackColor = Color.White Then
      p.BackColor = Color.Red
    Else
      p.BackColor = Color.White
    End If

  End Sub
  Private Sub MatrixPanel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    ' On DoubleClick reset all squares
    Dim i As Byte = 0
    Dim j As Byte

    For i = 0 To 3
      For j = 0 To 5
        MatrixPanel(i, j).BackColor = Color.White
      Next
    Next
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    'Look for inputBox
    Dim input = InputBox("Podaj jaka to liczba w zakresie 0-5")
    Dim asNumber As Integer


    'Convert Input as Number
    Try
      ' Cancel or empty input makes CInt throw, landing in the catch. A number outside 0–5 matches
      ' no digit and fails on the array index, also ending in the catch; so does an 11th sample of one
      ' digit, whose count the catch takes back to 10.
      asNumber = CInt(input)
      'Variables
      Dim sum = 0
      Dim i As Byte
      Dim j As Byte
      'Increase quantity
      For i = 0 To iloscWzorow.Length - 1
        If i = asNumber Then
          'zwieksz ilośc
          iloscWzorow(i) += 1
          asNumber = i
        End If
      Next

      'Count square digits
      For i = 0 To 3
        For j = 0 To 5
          'Oblicz sume
          If MatrixPanel(i, j).BackColor = Color.Red Then
            wymiary(asNumber, iloscWzorow(asNumber), i, j) = True
            sum += i + j
          End If
        Next
      Next

      ' Save
      matrixNET(asNumber, iloscWzorow(asNumber)) = sum
    Catch ex As Exception
      ' Not a number, or no slot left for the digit
      If asNumber >= 0 AndAlso asNumber < iloscWzorow.Length AndAlso iloscWzorow(asNumber) > 10 Then iloscWzorow(asNumber) = 10
      MsgBox("To nie jest liczba!")
    End Try


  End Sub

  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    ' Scored exactly as in Button1, so the result can be compared directly with the stored
    ' samples.
    Dim suma = 0
    Dim znalezionaLiczba = -1
    For i = 0 To 3
      For j = 0 To 5
        If MatrixPanel(i, j).BackColor = Color.Red Then
          suma += i + j
        End If
      Next
    Next

    ' Finds sum in matrixNET
    For i = 0 To iloscWzorow.Length - 1
      ' Only slots 1 to count are compared, since slot 0 is never written.
      If iloscWzorow(i) > 0 Then
        ' Digits are checked in ascending order and a later match overwrites znalezionaLiczba, so on
        ' equal scores the highest digit wins.
        For j = 1 To iloscWzorow(i)
          If matrixNET(i, j) = suma Then znalezionaLiczba = i
        Next
      End If
    Next

    ' Prints Results
    If znalezionaLiczba <> -1 Then
      MsgBox("Acracadabra!" & vbNewLine & _
             "Zapewne to liczba: " & znalezionaLiczba)
    Else
      MsgBox("Niestety, nie znalazlem liczby :(")
    End If

  End Sub

End Class
