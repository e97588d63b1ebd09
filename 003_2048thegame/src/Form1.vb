' Runs a Windows Forms 2048 game on a 4x4 board of integers, where 1 marks an empty cell and any
' other value is a tile. A move can come from an arrow key routed through ProcessCmdKey, a
' direction button or the auto-play loop. Each move first snapshots the board for undo if
' Consenso_Mosse finds the move possible, then slides and merges tiles with the matching
' Elabora_Matrice4x4_ routine. After that it either adds a new 2 tile and redraws, or checks
' whether any move is left. Shared form fields carry state between these steps: Scambio_ok says
' whether the slide changed anything, Punteggio and mosse hold score and move count, and
' Stato_eventi makes the first placement after a load or reset add two tiles. Each redraw also
' compares the score with the record saved in My.Settings.
Imports System.Threading.Thread
Imports System.Media

Public Class Form1

    ''' <summary>
    ''' Tempo holds the elapsed play time for the label. Partenza is the start time, which every
    ''' Timer1 tick moves to the current time until the first move is made.
    ''' </summary>
    Public Tempo As Date
    Public Partenza As Date = Date.Now
    ''' <summary>
    ''' True while the Button_Auto loop runs. In that mode verifica_Mosse clears flags instead of
    ''' showing a message box.
    ''' </summary>
    Public AutoOn As Boolean = False

    ''' <summary>
    ''' Each Move_ flag keeps the last Consenso_Mosse result for its direction. Its handler reads it
    ''' only to decide whether to take the undo snapshot.
    ''' </summary>
    Public Move_R As Boolean
    Public Move_L As Boolean
    Public Move_U As Boolean
    Public Move_D As Boolean
    ''' <summary>
    ''' Cleared by verifica_Mosse in auto play when a move is blocked. Button_Auto sets it back when
    ''' it tries an Up move.
    ''' </summary>
    Public Mosse_Auto As Boolean
    ''' <summary>
    ''' Cell boxes stored at indices 1 to 16, row by row; index 0 is never filled.
    ''' </summary>
    Public Mat4x4Pict_2048() As PictureBox = {}

    ''' <summary>
    ''' Board read and written only at indices 1..4 for row and column, with row 1 at the top. A
    ''' test such as "&gt; 1" means the cell holds a tile.
    ''' </summary>
    Public Matrice4x4(4, 4) As Integer
    ''' <summary>
    ''' Undo snapshot of the board. It is written by load, by reset and before each move that
    ''' Consenso_Mosse allows, and read only by the undo menu item.
    ''' </summary>
    Public Matrice_Back1(4, 4) As Integer

    Public Potenze_del_2 As Integer() = {2, 4, 8, 16, 32, 64, 128, 256, 512, 1024, 2048, 4096, 8192}
    ''' <summary>
    ''' Holds a Stato value. Only Azzerato and Avviato are ever set here, and they control the
    ''' two-tile start.
    ''' </summary>
    Public Stato_eventi As Integer
    Public Enum Stato
        Azzerato = 0
        Avviato = 1
        Completato = 2
        Errato = 3
    End Enum

    ''' <summary>
    ''' Score. Each merge adds the value of the new tile, so merging two 8s adds 16.
    ''' </summary>
    Public Punteggio As Integer
    ''' <summary>
    ''' Move count, raised only by cambia_colore_P at the end of each move handler.
    ''' </summary>
    Public mosse As Integer
    Public Record As Integer
    Public Giocatore As String
    ''' <summary>
    ''' Largest tile produced by a merge in this game; reset sets it to 2.
    ''' </summary>
    Public Max_Potenza_Raggiunta As Integer
    Public Ultima_Potenza As Integer
    Public Nuovo_Record As Boolean
    ''' <summary>
    ''' Set by the Elabora_ routines when any tile slid or merged. The move handlers use it to
    ''' choose between placing a new tile and checking for a dead board.
    ''' </summary>
    Public Scambio_ok As Boolean
    ''' <summary>
    ''' Copy of Scambio_ok taken together with the undo snapshot and put back by undo.
    ''' </summary>
    Public Scambio_ok_Back As Boolean
    ''' <summary>
    ''' Score and move count saved with the undo snapshot.
    ''' </summary>
    Public Punteggio_Back As Integer
    Public Mosse_Back As Integer
    ''' <summary>
    ''' True while a move runs, so a key or click handled by its DoEvents calls starts no second
    ''' move on the same board.
    ''' </summary>
    Public Mossa_in_corso As Boolean

    ''' <summary>
    ''' Goal tiles that play Suono4. An entry set to 0 counts as done and stays silent.
    ''' </summary>
    Public Obiettivi_Punteggio As Integer() = {2048, 4096, 8192}

    ''' <summary>
    ''' Declared without As, so each player is an Object and play() is called late-bound. Suono1
    ''' marks a dead board, Suono2 a new record, Suono4 a reached goal and Suono5 each merge.
    ''' </summary>
    Private Suono1 = New SoundPlayer("C:\Windows\Media\chord.wav")
    Private Suono2 = New SoundPlayer("C:\Windows\Media\tada.wav")
    Private Suono3 = New SoundPlayer("C:\Windows\Media\notify.wav")
    Private Suono4 = New SoundPlayer(My.Resources.win)
    Private Suono5 = New SoundPlayer(My.Resources.VGOMyMove)

    ''' <summary>
    ''' Sets up the first game in order: empty board, grid of boxes, two starting tiles, first
    ''' drawing, and an undo snapshot equal to the start board.
    ''' </summary>
    Private Sub Form1_2048_Game_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' cominciamo
        Nuovo_Record = False
        Scambio_ok = True
        Scambio_ok_Back = True
        Mosse_Auto = True
        Move_R = False
        Move_L = False
        Move_U = False
        Move_D = False

        Inizializza_Matrice2048(Matrice4x4)
        ' With Stato_eventi at Azzerato, Random_Matrice4x4_2048 places two tiles instead of one,
        ' giving the starting board.
        Stato_eventi = Stato.Azzerato

        Application.DoEvents()
        ' The boxes must exist before Visualizza_Immagine_Celle2048 runs, because it reads them by
        ' index and Tag.
        CreaSchema4X4Classic2048()
        Application.DoEvents()
        Random_Matrice4x4_2048(Matrice4x4)
        Application.DoEvents()
        Visualizza_Immagine_Celle2048(Matrice4x4)
        Application.DoEvents()
        ' Without this snapshot, an undo before the first move would copy an all-zero board.
        Copia_Matrice2048(Matrice4x4, Matrice_Back1)
        Application.DoEvents()
        Me.Text = Me.Text & " v.5.1.1 "
        Me.TextBox_Nome.BackColor = Color.Yellow
    End Sub
    ''' <summary>
    ''' Rebuilds Panel1 with 16 new 84x84 boxes in a 4x4 grid and stores them in Mat4x4Pict_2048 at
    ''' 1..16, row by row. Any earlier boxes are removed from the panel first.
    ''' </summary>
    Public Sub CreaSchema4X4Classic2048()
        Dim left, top As Integer
        Dim x As Integer
        Call Panel1.Controls.Clear()
        ReDim Mat4x4Pict_2048(16)
        top = 12
        x = 0
        For i As Integer = 1 To 4
            left = 13
            For j As Integer = 1 To 4
                x += 1
                Mat4x4Pict_2048(x) = New PictureBox
                Me.Mat4x4Pict_2048(x).AutoSize = False
                Me.Mat4x4Pict_2048(x).Font = New Font("Arial", 12, FontStyle.Bold)
                Me.Mat4x4Pict_2048(x).Size = New Size(84, 84)
                ' j moves across and i moves down. Each step is 86 = 84 box plus 2 gap. For example,
                ' cell 2-3 sits at X 13+2*86=185, Y 12+86=98.
                Me.Mat4x4Pict_2048(x).Location = New Point(left, top)
                Me.Mat4x4Pict_2048(x).BackColor = Color.Bisque
                Me.Mat4x4Pict_2048(x).ForeColor = Color.Maroon
                ' The Tag "row-column" is the key Visualizza_Immagine_Celle2048 matches to find
                ' each box's board cell.
                Me.Mat4x4Pict_2048(x).Name = "Cella_" & i.ToString & "-" & j.ToString
                Me.Mat4x4Pict_2048(x).Text = j.ToString
                Me.Mat4x4Pict_2048(x).Tag = i.ToString & "-" & j.ToString
                Me.Mat4x4Pict_2048(x).BackgroundImageLayout = ImageLayout.Center
                Panel1.Controls.Add(Me.Mat4x4Pict_2048(x))
                If x Mod 3 = 0 Then
                    left = left + (84 + 2)   '14 riga
                Else
                    left = left + (84 + 2)  '13 riga
                End If
            Next
            If i Mod 3 = 0 Then
                top = top + (84 + 2)   '14 riga
            Else
                top = top + (84 + 2)  '13 riga
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns True when a move in Direz ("U", "L", "D", "R") would change the board. That is the
    ''' case when a tile has an equal neighbour on the move's axis, or an empty cell has a tile on
    ''' the side tiles come from. Example row 2,empty,empty,empty: "L" gives False, because each
    ''' empty cell has only empties to its right; "R" gives True, because cell 2 is empty with a 2
    ''' beside it. Any other Direz returns False.
    ''' </summary>
    Public Function Consenso_Mosse(ByRef Matr2048(,) As Integer, Direz As String) As Boolean
        Dim x, y As Integer
        Dim Consenso_curr As Boolean
        Consenso_curr = False

        Select Case Direz
            Case "U"
                For x = 1 To 3
                    For y = 4 To 1 Step -1
                        If Matr2048(x, y) = Matr2048(x + 1, y) And Matr2048(x, y) > 1 Then Consenso_curr = True
                        If Matr2048(x, y) = 1 And Matr2048(x + 1, y) > 1 Then Consenso_curr = True
                    Next
                Next
            Case "L"
                For x = 1 To 4
                    For y = 1 To 3
                        If Matr2048(x, y) = Matr2048(x, y + 1) And Matr2048(x, y) > 1 Then Consenso_curr = True
                        If Matr2048(x, y) = 1 And Matr2048(x, y + 1) > 1 Then Consenso_curr = True
                    Next
                Next

            Case "D"
                For x = 4 To 2 Step -1
                    For y = 1 To 4
                        If Matr2048(x, y) = 1 And Matr2048(x - 1, y) > 1 Then Consenso_curr = True
                        If Matr2048(x, y) = Matr2048(x - 1, y) And Matr2048(x, y) > 1 Then Consenso_curr = True
                    Next
                Next
            Case "R"
                For x = 1 To 4
                    For y = 4 To 2 Step -1
                        If Matr2048(x, y) = 1 And Matr2048(x, y - 1) > 1 Then Consenso_curr = True
                        If Matr2048(x, y) = Matr2048(x, y - 1) And Matr2048(x, y) > 1 Then Consenso_curr = True
                    Next
                Next
        End Select
        Return Consenso_curr
    End Function

    ''' <summary>
    ''' Handles one upward move; the other three direction handlers repeat these steps.
    ''' Mossa_in_corso blocks a second move started from the DoEvents calls below. The snapshot is
    ''' taken only for a possible move, so a blocked move keeps the previous undo point.
    ''' </summary>
    Private Sub But_UP_Click(sender As Object, e As EventArgs) Handles But_UP.Click
        If Mossa_in_corso Then Exit Sub
        Mossa_in_corso = True
        Move_U = Consenso_Mosse(Matrice4x4, "U")
        If Move_U = True Then
            Copia_Matrice2048(Matrice4x4, Matrice_Back1)
            Scambio_ok_Back = Scambio_ok
            Punteggio_Back = Punteggio
            Mosse_Back = mosse
        End If

        ' Cleared before the slide so that a move that changes nothing leads to verifica_Mosse
        ' rather than a new tile.
        Scambio_ok = False
        Application.DoEvents()
        Elabora_Matrice4x4_UP(Matrice4x4)

        Application.DoEvents()
        ' A new tile is placed only after a change, and a change always leaves an empty cell for
        ' Random_Matrice4x4_2048 to find.
        If Scambio_ok Then
            Random_Matrice4x4_2048(Matrice4x4)
            Application.DoEvents()
            Visualizza_Immagine_Celle2048(Matrice4x4)
            Application.DoEvents()
        Else
            verifica_Mosse(Matrice4x4)
            Application.DoEvents()
        End If
        ' Also runs for blocked moves, so mosse counts every attempt.
        cambia_colore_P(sender)
        Mossa_in_corso = False
    End Sub
    ''' <summary>
    ''' Same sequence as But_UP_Click for the downward direction, using Move_D and
    ''' Elabora_Matrice4x4_Down.
    ''' </summary>
    Private Sub But_Down_Click(sender As Object, e As EventArgs) Handles But_Down.Click
        If Mossa_in_corso Then Exit Sub
        Mossa_in_corso = True
        Move_D = Consenso_Mosse(Matrice4x4, "D")
        If Move_D = True Then
            Copia_Matrice2048(Matrice4x4, Matrice_Back1)
            Scambio_ok_Back = Scambio_ok
            Punteggio_Back = Punteggio
            Mosse_Back = mosse
        End If
        Scambio_ok = False
        Application.DoEvents()
        Elabora_Matrice4x4_Down(Matrice4x4)
        Application.DoEvents()
        If Scambio_ok Then
            Random_Matrice4x4_2048(Matrice4x4)
            Application.DoEvents()
            Visualizza_Immagine_Celle2048(Matrice4x4)
            Application.DoEvents()
        Else
            verifica_Mosse(Matrice4x4)
            Application.DoEvents()
        End If
        cambia_colore_P(sender)
        Mossa_in_corso = False
    End Sub
    ''' <summary>
    ''' Same sequence as But_UP_Click for the rightward direction, using Move_R and
    ''' Elabora_Matrice4x4_Right.
    ''' </summary>
    Private Sub But_R_Click(sender As Object, e As EventArgs) Handles But_R.Click
        If Mossa_in_corso Then Exit Sub
        Mossa_in_corso = True
        Move_R = Consenso_Mosse(Matrice4x4, "R")
        If Move_R = True Then
            Copia_Matrice2048(Matrice4x4, Matrice_Back1)
            Scambio_ok_Back = Scambio_ok
            Punteggio_Back = Punteggio
            Mosse_Back = mosse

        End If
        Scambio_ok = False
        Application.DoEvents()
        Elabora_Matrice4x4_Right(Matrice4x4)
        Application.DoEvents()
        If Scambio_ok Then
            Random_Matrice4x4_2048(Matrice4x4)
            Application.DoEvents()
            Visualizza_Immagine_Celle2048(Matrice4x4)
            Application.DoEvents()
        Else
            verifica_Mosse(Matrice4x4)
            Application.DoEvents()
        End If
        cambia_colore_P(sender)
        Mossa_in_corso = False
    End Sub
    ''' <summary>
    ''' Same sequence as But_UP_Click for the leftward direction, using Move_L and
    ''' Elabora_Matrice4x4_Left.
    ''' </summary>
    Private Sub But_L_Click(sender As Object, e As EventArgs) Handles But_L.Click
        If Mossa_in_corso Then Exit Sub
        Mossa_in_corso = True
        Move_L = Consenso_Mosse(Matrice4x4, "L")
        If Move_L = True Then
            Copia_Matrice2048(Matrice4x4, Matrice_Back1)
            Scambio_ok_Back = Scambio_ok
            Punteggio_Back = Punteggio
            Mosse_Back = mosse
        End If
        Scambio_ok = False
        Application.DoEvents()
        Elabora_Matrice4x4_Left(Matrice4x4)
        Application.DoEvents()
        If Scambio_ok Then
            Random_Matrice4x4_2048(Matrice4x4)
            Application.DoEvents()
            Visualizza_Immagine_Celle2048(Matrice4x4)
            Application.DoEvents()
        Else
            verifica_Mosse(Matrice4x4)
            Application.DoEvents()
        End If
        cambia_colore_P(sender)
        Mossa_in_corso = False
    End Sub

    ''' <summary>
    ''' Restores the single snapshot taken before the last possible move. The snapshot itself is not
    ''' changed here, so a second undo returns to the same board. Max_Potenza_Raggiunta, the goal
    ''' flags and any saved record keep their current values.
    ''' </summary>
    Private Sub Back1PassoToolStrip_Click(sender As Object, e As EventArgs) Handles Back1PassoToolStrip.Click
        Copia_Matrice2048(Matrice_Back1, Matrice4x4)
        Punteggio = Punteggio_Back
        Application.DoEvents()

        Visualizza_Immagine_Celle2048(Matrice4x4)

        Scambio_ok = Scambio_ok_Back

        ' The undo restores the board, its score, its change flag and its move count.
        mosse = Mosse_Back
    End Sub

    ''' <summary>
    ''' Catches the four arrow keys before the focused control can use them for navigation, and runs
    ''' the matching move handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Application.DoEvents()

        Select Case keyData
            Case Keys.Down
                But_Down.Focus()
                ' Passing the button as sender lets cambia_colore_P read its Tag and highlight it.
                Call But_Down_Click(But_Down, New System.EventArgs)
            Case Keys.Up
                But_UP.Focus()
                Call But_UP_Click(But_UP, New System.EventArgs)
            Case Keys.Left
                But_L.Focus()
                Call But_L_Click(But_L, New System.EventArgs)
            Case Keys.Right
                But_R.Focus()
                Call But_R_Click(But_R, New System.EventArgs)
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
        ' Returning True marks the arrow keys as handled; other keys go on to the form and the
        ' focused control.
        Return True
    End Function

    ''' <summary>
    ''' Paints all four direction buttons white, then paints blue the one whose Tag is "L", "R", "U"
    ''' or "D"; any other Tag leaves all four white. sender is an Object, so .tag is read
    ''' late-bound.
    ''' </summary>
    Sub cambia_colore_P(sender As Object)

        Dim Direz As String = sender.tag
        But_L.BackColor = Color.White
        But_R.BackColor = Color.White
        But_UP.BackColor = Color.White
        But_Down.BackColor = Color.White
        Select Case Direz
            Case "L"
                But_L.BackColor = Color.Blue
            Case "R"
                But_R.BackColor = Color.Blue
            Case "U"
                But_UP.BackColor = Color.Blue
            Case "D"
                But_Down.BackColor = Color.Blue
        End Select
        ' Every move handler ends by calling this method, so this is the only place the move count
        ' grows.
        mosse += 1

    End Sub

    ''' <summary>
    ''' Stores P as the latest merged value, raises Max_Potenza_Raggiunta if P is larger, and plays
    ''' the win sound the first time each goal is reached. It is called once per merge with a 200 ms
    ''' sleep, so a move with three merges pauses about 600 ms.
    ''' </summary>
    Sub Verifica_Ultima_Potenza(P As Integer)
        Application.DoEvents()
        System.Threading.Thread.Sleep(200)
        Ultima_Potenza = P
        If Ultima_Potenza > Max_Potenza_Raggiunta Then Max_Potenza_Raggiunta = Ultima_Potenza

        ' A goal sounds only while its Obiettivi_Punteggio entry still holds the goal value.
        ' Zeroing the entry makes the sound play once.
        If Max_Potenza_Raggiunta = 2048 And Obiettivi_Punteggio(0) = 2048 Then
            Suono4.play()
            Obiettivi_Punteggio(0) = 0
        End If
        If Max_Potenza_Raggiunta = 4096 And Obiettivi_Punteggio(1) = 4096 Then
            Suono4.play()
            Obiettivi_Punteggio(1) = 0
        End If
        If Max_Potenza_Raggiunta = 8192 And Obiettivi_Punteggio(2) = 8192 Then
            Suono4.play()
            Obiettivi_Punteggio(2) = 0
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Moves tiles toward row 4 in place and sets Scambio_ok when anything slides or merges. Each
    ''' pass scans rows 4 up to 2 in each column: it pulls the tile above into an empty cell, merges
    ''' an equal pair, then pulls again. Example column, top to bottom 2,2,2,2: pass 0 gives
    ''' empty,2,2,4 (score +4). A third pass merges the middle pair into empty,empty,4,4 (score +4
    ''' more). With only one pass the result stays empty,2,2,4.
    ''' </summary>
    Sub Elabora_Matrice4x4_Down(ByRef Matr2048(,) As Integer)
        ' Elabora Down Matrice2048
        Dim k As Integer
        Dim x, y As Integer
        Dim Riesame As Integer
        k = 0
        Scambio_ok = False
        ' The pass count comes from NumericUpDown1. Each pass moves a tile at most one row, so
        ' fewer passes find fewer merges before the final packing loop.
        Do While k < NumericUpDown1.Value

            For x = 4 To 2 Step -1
                For y = 1 To 4

                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x - 1, y) > 1 Then
                        Matr2048(x, y) = Matr2048(x - 1, y)
                        Matr2048(x - 1, y) = 1
                        Scambio_ok = True
                    End If


                    '  Se due uguali and prima coppia sleezionabile the seconda
                    If (k = 0 Or k = 2) Then

                        ' Merging runs only in passes 0 and 2, so a tile made in pass 0 can merge
                        ' again in pass 2. For example, column empty,2,2,4 becomes empty,empty,4,4
                        ' in pass 0 and empty,empty,empty,8 in pass 2, adding 4 and then 8 to the
                        ' score.
                        If Matr2048(x, y) = Matr2048(x - 1, y) And Matr2048(x, y) > 1 Then
                            Matr2048(x, y) *= 2
                            Matr2048(x - 1, y) = 1
                            Punteggio += Matr2048(x, y)
                            Scambio_ok = True
                            Suono5.play()
                            Application.DoEvents()
                            Verifica_Ultima_Potenza(Matr2048(x, y))
                        End If
                    End If

                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x - 1, y) > 1 Then
                        Matr2048(x, y) = Matr2048(x - 1, y)
                        Matr2048(x - 1, y) = 1
                        Scambio_ok = True
                    End If
                Next
            Next
            k += 1
        Loop
        'Elimina Inefficenze
        Riesame = 1

        ' Closes the gaps left by the passes: it repeats single-step slides, with no merging,
        ' until a full scan moves nothing.
        Do While Riesame = 1
            Riesame = 0
            For x = 4 To 2 Step -1
                For y = 1 To 4
                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x - 1, y) > 1 Then
                        Matr2048(x, y) = Matr2048(x - 1, y)
                        Matr2048(x - 1, y) = 1
                        Riesame = 1
                        Scambio_ok = True
                    End If
                Next
            Next
        Loop
    End Sub
    ''' <summary>
    ''' Same algorithm as Elabora_Matrice4x4_Down, mirrored toward row 1. Each cell in rows 1 to 3
    ''' takes from, or merges with, the cell below it.
    ''' </summary>
    Sub Elabora_Matrice4x4_UP(ByRef Matr2048(,) As Integer)
        ' Elabora UP Matrice2048
        Dim k As Integer
        Dim x, y As Integer
        Dim Riesame As Integer
        k = 0
        Scambio_ok = False
        Do While k < NumericUpDown1.Value

            For x = 1 To 3
                For y = 4 To 1 Step -1

                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x + 1, y) > 1 Then
                        Matr2048(x, y) = Matr2048(x + 1, y)
                        Matr2048(x + 1, y) = 1
                        Scambio_ok = True
                    End If


                    '  Se due uguali and prima coppia sleezionabile the seconda
                    If (k = 0 Or k = 2) Then

                        If Matr2048(x, y) = Matr2048(x + 1, y) And Matr2048(x, y) > 1 Then
                            Matr2048(x, y) *= 2
                            Matr2048(x + 1, y) = 1
                            Punteggio += Matr2048(x, y)
                            Scambio_ok = True
                            Suono5.play()
                            Application.DoEvents()
                            Verifica_Ultima_Potenza(Matr2048(x, y))
                        End If
                    End If
                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x + 1, y) > 1 Then
                        Matr2048(x, y) = Matr2048(x + 1, y)
                        Matr2048(x + 1, y) = 1
                        Scambio_ok = True
                    End If

                Next
            Next
            k += 1
        Loop
        'Elimina Inefficenze
        Riesame = 1

        Do While Riesame = 1
            Riesame = 0
            For x = 1 To 3
                For y = 4 To 1 Step -1
                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x + 1, y) > 1 Then
                        Matr2048(x, y) = Matr2048(x + 1, y)
                        Matr2048(x + 1, y) = 1
                        Riesame = 1
                        Scambio_ok = True
                    End If
                Next
            Next
        Loop
    End Sub
    ''' <summary>
    ''' Same algorithm as Elabora_Matrice4x4_Down, turned toward column 1. In each row, columns 1 to
    ''' 3 take from, or merge with, the cell to their right.
    ''' </summary>
    Sub Elabora_Matrice4x4_Left(ByRef Matr2048(,) As Integer)
        ' Elabora Left Matrice2048
        Dim k As Integer
        Dim x, y As Integer
        Dim Riesame As Integer
        k = 0
        Scambio_ok = False
        Do While k < NumericUpDown1.Value

            For x = 1 To 4
                For y = 1 To 3

                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x, y + 1) > 1 Then
                        Matr2048(x, y) = Matr2048(x, y + 1)
                        Matr2048(x, y + 1) = 1
                        Scambio_ok = True
                    End If


                    '  Se due uguali and prima coppia sleezionabile the seconda
                    If (k = 0 Or k = 2) Then
                        If Matr2048(x, y) = Matr2048(x, y + 1) And Matr2048(x, y) > 1 Then
                            Matr2048(x, y) *= 2
                            Matr2048(x, y + 1) = 1
                            Punteggio += Matr2048(x, y)
                            Scambio_ok = True
                            Suono5.play()
                            Application.DoEvents()
                            Verifica_Ultima_Potenza(Matr2048(x, y))
                        End If
                    End If
                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x, y + 1) > 1 Then
                        Matr2048(x, y) = Matr2048(x, y + 1)
                        Matr2048(x, y + 1) = 1
                        Scambio_ok = True
                    End If
                Next
            Next
            k += 1
        Loop
        'Elimina Inefficenze
        Riesame = 1

        Do While Riesame = 1
            Riesame = 0
            For x = 1 To 4
                For y = 1 To 3
                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x, y + 1) > 1 Then
                        Matr2048(x, y) = Matr2048(x, y + 1)
                        Matr2048(x, y + 1) = 1
                        Riesame = 1
                        Scambio_ok = True
                    End If
                Next
            Next
        Loop
    End Sub

    ''' <summary>
    ''' Same algorithm as Elabora_Matrice4x4_Down, turned toward column 4. In each row, columns 4
    ''' down to 2 take from, or merge with, the cell to their left.
    ''' </summary>
    Sub Elabora_Matrice4x4_Right(ByRef Matr2048(,) As Integer)
        ' Elabora Right Matrice2048
        Dim k As Integer
        Dim x, y As Integer
        Dim Riesame As Integer
        k = 0
        Scambio_ok = False
        Do While k < NumericUpDown1.Value

            For x = 1 To 4
                For y = 4 To 2 Step -1

                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x, y - 1) > 1 Then
                        Matr2048(x, y) = Matr2048(x, y - 1)
                        Matr2048(x, y - 1) = 1
                        Scambio_ok = True
                    End If


                    '  Se due uguali and prima coppia sleezionabile the seconda
                    If (k = 0 Or k = 2) Then
                        If Matr2048(x, y) = Matr2048(x, y - 1) And Matr2048(x, y) > 1 Then
                            Matr2048(x, y) *= 2
                            Matr2048(x, y - 1) = 1
                            Punteggio += Matr2048(x, y)
                            Scambio_ok = True
                            Suono5.play()
                            Application.DoEvents()
                            Verifica_Ultima_Potenza(Matr2048(x, y))
                        End If
                    End If
                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x, y - 1) > 1 Then
                        Matr2048(x, y) = Matr2048(x, y - 1)
                        Matr2048(x, y - 1) = 1
                        Scambio_ok = True
                    End If
                Next
            Next
            k += 1
        Loop
        'Elimina Inefficenze
        Riesame = 1

        Do While Riesame = 1
            Riesame = 0
            For x = 1 To 4
                For y = 4 To 2 Step -1
                    '  Se vuoto x 0 e uno nullo
                    If Matr2048(x, y) = 1 And Matr2048(x, y - 1) > 1 Then
                        Matr2048(x, y) = Matr2048(x, y - 1)
                        Matr2048(x, y - 1) = 1
                        Riesame = 1
                        Scambio_ok = True
                    End If
                Next
            Next
        Loop
    End Sub

    ''' <summary>
    ''' Marks all 16 playing cells empty with value 1; row and column 0 of the array are never read
    ''' by this class.
    ''' </summary>
    Sub Inizializza_Matrice2048(ByRef Matr2048(,) As Integer)
        Dim x, y As Integer
        For x = 1 To 4
            For y = 1 To 4
                Matr2048(x, y) = 1
            Next
        Next
        ' Disables the goals up to the record's maximum value, so reaching them again plays no
        ' sound.
        Select Case My.Settings.Max_Valore
            ' For example, a saved Max_Valore of 4096 clears the 2048 and 4096 goals, so only
            ' reaching 8192 plays Suono4. Any other stored value leaves the goals unchanged, and
            ' nothing in this class restores a cleared goal.
            Case 2048
                Obiettivi_Punteggio(0) = 0
            Case 4096
                Obiettivi_Punteggio(0) = 0
                Obiettivi_Punteggio(1) = 0
            Case 8192
                Obiettivi_Punteggio(0) = 0
                Obiettivi_Punteggio(1) = 0
                Obiettivi_Punteggio(2) = 0
        End Select

    End Sub
    ''' <summary>
    ''' Copies cells 1..4 by 1..4 from the first array into the second; only the second array is
    ''' written.
    ''' </summary>
    Sub Copia_Matrice2048(ByRef Matr2048(,) As Integer, ByRef CopiaMatrice(,) As Integer)
        Dim x, y As Integer
        For x = 1 To 4
            For y = 1 To 4
                CopiaMatrice(x, y) = Matr2048(x, y)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Called after a move that changed nothing. Ver_Mosse becomes True if any cell is empty or any
    ''' two neighbours in a row or column are equal.
    ''' </summary>
    Sub verifica_Mosse(ByRef Matr2048(,) As Integer)
        Application.DoEvents()
        Dim Ver_Mosse As Boolean = False
        Dim x, y As Integer
        '  Qualche cella è libera?
        For x = 1 To 4
            For y = 1 To 4
                If Matr2048(x, y) = 1 Then Ver_Mosse = True
            Next
        Next
        '  Qualche movimento _L___R ???
        For x = 1 To 4
            For y = 1 To 3
                If Matr2048(x, y) = Matr2048(x, y + 1) Then Ver_Mosse = True
            Next
        Next
        '  Qualche movimento _U___D
        For x = 1 To 3
            For y = 4 To 1 Step -1
                If Matr2048(x, y) = Matr2048(x + 1, y) Then Ver_Mosse = True
            Next
        Next

        ' In manual play, a board with no move left gets a sound and a message box. In auto play
        ' the same case clears Mosse_Auto instead.
        If Ver_Mosse = False And AutoOn = False Then
            Sleep(100)
            Suono1.play()
            Application.DoEvents()
            MsgBox(" Non ci sono coppie possibili, Cambia pulsante o Ritenta ")
            Exit Sub
        ElseIf Ver_Mosse = False And AutoOn = True Then
            Mosse_Auto = False
            Application.DoEvents()
        End If
        ' In auto play, a blocked direction with other moves still open clears Mosse_Auto, which
        ' lets Button_Auto try an Up move on its next 500th round.
        If Scambio_ok = False And AutoOn = True And Ver_Mosse = True Then
            Mosse_Auto = False
            Application.DoEvents()
        End If
        ' A blocked move with no move left at all ends auto play; Button_Auto checks AutoOn after
        ' each step.
        If Scambio_ok = False And AutoOn = True And Ver_Mosse = False Then
            AutoOn = False
            Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Puts a 2 on a random empty cell, or a 2 on each of two separate cells when Stato_eventi is
    ''' Azzerato.
    ''' </summary>
    Sub Random_Matrice4x4_2048(ByRef Matr2048(,) As Integer)

        Dim x, y As Integer
        Dim Casuale As New Random()
        Dim Righe As Integer() = {1, 2, 3, 4}
        Dim Colonne As Integer() = {1, 2, 3, 4}
        Application.DoEvents()
        ' Keeps drawing cells until an empty one turns up, and never exits without one. Callers
        ' use it only on a fresh board or after a slide or merge, each of which leaves a cell
        ' empty.
        Do
            x = Righe(Casuale.Next(0, 4))
            y = Colonne(Casuale.Next(0, 4))

            If Matr2048(x, y) = 1 Then
                Matr2048(x, y) = 2
                ' On the first call after a reset, the state turns from Azzerato to Avviato and the
                ' loop runs again, placing a second tile.
                If Stato_eventi = Stato.Azzerato Then
                    Stato_eventi = Stato.Avviato
                    Application.DoEvents()
                Else
                    Exit Do
                End If
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Redraws all 16 cells from the board and shows the largest tile in PictureBox1. It saves a
    ''' new record to My.Settings when the score beats the stored one, then refreshes the labels and
    ''' status text.
    ''' </summary>
    Sub Visualizza_Immagine_Celle2048(ByRef Matr2048(,) As Integer)
        Dim n As Integer
        Dim x, y As Integer
        Dim Coppia_Ij As String = ""
        ' Finds each box's board cell by matching its "row-column" Tag. Box n holds row (n-1)\4+1
        ' and column (n-1) Mod 4+1, so box 7 shows cell 2-3.
        For n = 1 To 16
            Coppia_Ij = Me.Mat4x4Pict_2048(n).Tag
            For x = 1 To 4
                For y = 1 To 4
                    If x & "-" & y = Coppia_Ij Then
                        ' The image index is log2 of the value minus one, so 64 uses image 5.
                        ' Value 1 clears the box, and a value outside 2..8192 leaves the old image
                        ' in place.
                        Select Case Matr2048(x, y)
                            Case 1
                                Me.Mat4x4Pict_2048(n).Image = Nothing
                            Case 2
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(0)
                            Case 4
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(1)
                            Case 8
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(2)
                            Case 16
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(3)
                            Case 32
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(4)
                            Case 64
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(5)
                            Case 128
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(6)
                            Case 256
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(7)
                            Case 512
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(8)
                            Case 1024
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(9)
                            Case 2048
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(10)
                            Case 4096
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(11)
                            Case 8192
                                Me.Mat4x4Pict_2048(n).Image = ImageList1.Images(12)

                        End Select
                    End If
                Next
            Next
        Next
        ' Uses the same index rule. A maximum of 0, as before any merge in the first game, leaves
        ' PictureBox1 unchanged.
        Select Case Max_Potenza_Raggiunta
            Case 2
                PictureBox1.Image = ImageList1.Images(0)
            Case 4
                PictureBox1.Image = ImageList1.Images(1)
            Case 8
                PictureBox1.Image = ImageList1.Images(2)
            Case 16
                PictureBox1.Image = ImageList1.Images(3)
            Case 32
                PictureBox1.Image = ImageList1.Images(4)
            Case 64
                PictureBox1.Image = ImageList1.Images(5)
            Case 128
                PictureBox1.Image = ImageList1.Images(6)
            Case 256
                PictureBox1.Image = ImageList1.Images(7)
            Case 512
                PictureBox1.Image = ImageList1.Images(8)
            Case 1024
                PictureBox1.Image = ImageList1.Images(9)
            Case 2048
                PictureBox1.Image = ImageList1.Images(10)
            Case 4096
                PictureBox1.Image = ImageList1.Images(11)
            Case 8192
                PictureBox1.Image = ImageList1.Images(12)

        End Select

        ' Saves on every redraw while the score stays above the stored record, so the stored move
        ' count, name and maximum follow the current game.
        If Punteggio - My.Settings.Record > 0 Then
            Giocatore = TextBox_Nome.Text
            My.Settings.Record = Punteggio
            My.Settings.Mosse_Rec = mosse
            My.Settings.Nome = Giocatore
            My.Settings.Max_Valore = Max_Potenza_Raggiunta
            My.Settings.Save()

            Application.DoEvents()
            System.Threading.Thread.Sleep(200)
            ' Nuovo_Record limits the sound and red label to the first record in the form's
            ' lifetime; reset does not clear it.
            If Nuovo_Record = False Then
                Nuovo_Record = True
                Suono2.Play()
                Me.Label1.ForeColor = Color.Red
                Application.DoEvents()


            End If
        End If
        ' The labels always show the stored record, whether or not this game beat it.
        Label1.Text = "Punteggio Record: " & My.Settings.Record
        Label2.Text = "Mosse: " & My.Settings.Mosse_Rec
        Label3.Text = "Record di: " & My.Settings.Nome
        Label4.Text = "Max_Val: " & My.Settings.Max_Valore
        TSLabel_Stato.Text = "Stato: Punteggio " & Punteggio & "   Mosse " & mosse
        Me.Refresh()
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Starts a new game. It clears the score and move count, sets the maximum to 2, builds a
    ''' two-tile board and makes that board the undo snapshot.
    ''' </summary>
    Private Sub AzzeraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AzzeraToolStripMenuItem.Click
        ' Setting the state back to Azzerato makes the reset board start with two tiles.
        Stato_eventi = Stato.Azzerato
        Punteggio = 0
        mosse = 0
        Max_Potenza_Raggiunta = 2
        Inizializza_Matrice2048(Matrice4x4)
        Random_Matrice4x4_2048(Matrice4x4)
        ' Without this copy, an undo right after a reset would bring back the previous game's
        ' board.
        Copia_Matrice2048(Matrice4x4, Matrice_Back1)
        Punteggio_Back = 0
        Mosse_Back = 0
        Visualizza_Immagine_Celle2048(Matrice4x4)
        Scambio_ok = True
    End Sub

    ''' <summary>
    ''' Saves settings and ends the process with End, which stops the program without raising the
    ''' usual form closing events.
    ''' </summary>
    Private Sub EsciToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EsciToolStripMenuItem.Click
        My.Settings.Save()
        End
    End Sub

    ''' <summary>
    ''' Hides this form and shows the default instance of LoginForm1; this form stays loaded while
    ''' hidden.
    ''' </summary>
    Private Sub TextBox_Nome_Click(sender As Object, e As EventArgs) Handles TextBox_Nome.Click
        Me.Visible = False
        LoginForm1.Show()
    End Sub

    ''' <summary>
    ''' Before the first move this shows the clock and keeps moving Partenza to now, so timing
    ''' starts from the first move. A reset, or an undo back to zero moves, restarts it.
    ''' </summary>
    Private Sub Timer1_Tick(eventSender As Object, eventArgs As EventArgs) Handles Timer1.Tick
        If mosse = 0 Then
            lblInfo.Text = Date.Now.ToString
            Partenza = Date.Now
        Else
            ' The difference of two OLE Automation dates is in days. FromOADate turns it into a
            ' Date whose time of day is the elapsed time: for example 90 s = 0.00104 days gives
            ' 00:01:30.
            Tempo = Date.FromOADate(Date.Now.ToOADate - Partenza.ToOADate)
            lblInfo.Text = "Tempo:        " & Tempo
        End If
    End Sub

    ''' <summary>
    ''' Plays up to 3000 rounds of Down, Left, Down, Left by calling the handlers directly, with an
    ''' extra Right every 10th round. Every 500th round it also tries an Up move if verifica_Mosse
    ''' has cleared Mosse_Auto. AutoOn is checked between steps and can be cleared by Butt_Stop
    ''' (handled during DoEvents) or by verifica_Mosse finding no move left.
    ''' </summary>
    Private Sub Button_Auto_Click(sender As Object, e As EventArgs) Handles Button_Auto.Click
        Dim kr As Integer
        AutoOn = True
        For kr = 1 To 3000
            If AutoOn = False Then Exit For
            Application.DoEvents()
            Call But_Down_Click(But_Down, New System.EventArgs)
            If AutoOn = False Then Exit For
            Application.DoEvents()
            Call But_L_Click(But_L, New System.EventArgs)
            If AutoOn = False Then Exit For
            Application.DoEvents()
            Call But_Down_Click(But_Down, New System.EventArgs)
            If AutoOn = False Then Exit For
            Application.DoEvents()
            Call But_L_Click(But_L, New System.EventArgs)
            If AutoOn = False Then Exit For
            If kr Mod 10 = 0 Then Call But_R_Click(But_R, New System.EventArgs)
            If AutoOn = False Then Exit For
            If Mosse_Auto = False And kr Mod 500 = 0 Then
                Mosse_Auto = True
                Call But_UP_Click(But_UP, New System.EventArgs)
                Application.DoEvents()
            End If

        Next
        ' Also clears AutoOn after all 3000 rounds, so verifica_Mosse goes back to its manual
        ' behaviour.
        AutoOn = False
    End Sub

    ''' <summary>
    ''' Only clears AutoOn; the running Button_Auto loop sees the change after its current step and
    ''' exits.
    ''' </summary>
    Private Sub Butt_Stop_Click(sender As Object, e As EventArgs) Handles Butt_Stop.Click
        AutoOn = False
        Application.DoEvents()
    End Sub


End Class
