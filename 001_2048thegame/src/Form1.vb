' Runs a one-player 2048 game on a 4x4 board kept in a 1-based Integer matrix, where 1 means an
' empty cell and every other value is a tile. Arrow keys, the four direction buttons and an
' auto-play loop all go through one move handler per direction. Each handler saves an undo copy,
' shifts and merges the board, adds a new 2 or 4 tile, and redraws 16 PictureBoxes from an
' ImageList. Redrawing also writes a beaten record to My.Settings. State is shared through form
' fields: Scambio_ok reports whether a move changed the board, Stato_eventi decides whether one or
' two tiles are added, and AutoOn and Mosse_Auto steer auto-play.
Imports System.Media

Public Class Form1

    Sub New()

        ' La chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata InitializeComponent().

    End Sub

    ''' <summary>
    ''' Game phase stored in Stato_eventi. Random_Matrice4x4_2048 adds a second tile only while the
    ''' value is Azzerato, then switches it to Avviato.
    ''' </summary>
    Public Enum Stato As Integer  'stato eventi
        Azzerato
        Avviato
        Completato
        Errato
    End Enum

#Region "Varie,Costanti,Dimensioni"
    Public Tempo As Date
    Public Partenza As Date = Date.Now
    Public AutoOn As Boolean = False
    Public Move_R As Boolean
    Public Move_L As Boolean
    Public Move_U As Boolean
    Public Move_D As Boolean
    Public Mosse_Auto As Boolean
    ''' <summary>
    ''' Holds the 16 cell PictureBoxes at indices 1 to 16 after CreaSchema4X4Classic2048 runs. Index
    ''' 0 is left unused.
    ''' </summary>
    Public Mat4x4Pict_2048(-1) As PictureBox
    ''' <summary>
    ''' Board indexed 1 to 4 in both dimensions, with row 0 and column 0 unused. Empty cells hold 1,
    ''' not 0, so every test for a tile is "&gt; 1".
    ''' </summary>
    Public Matrice4x4(4, 4) As Integer
    ''' <summary>
    ''' Single undo copy of the board, taken before a move that Consenso_Mosse allows.
    ''' </summary>
    Public Matrice_Back1(4, 4) As Integer
    Public Potenze_del_2() As Integer = {2, 4, 8, 16, 32, 64, 128, 256, 512, 1024, 2048, 4096, 8192}
    Public Stato_eventi, Punteggio, mosse, Record As Integer
    Public Giocatore As String
    Public Max_Potenza_Raggiunta, Ultima_Potenza As Integer
    ''' <summary>
    ''' Scambio_ok is set by the Elabora_ routines when any tile shifted or merged, and a new tile
    ''' is added only when it is True. Scambio_ok_Back is its undo copy.
    ''' </summary>
    Public Nuovo_Record, Scambio_ok, Scambio_ok_Back As Boolean
    ' Score and move count saved with the undo copy.
    Public Punteggio_Back, Mosse_Back As Integer
    ' True while a move runs, so a key or click handled by its DoEvents calls starts no second move.
    Public Mossa_in_corso As Boolean
    ''' <summary>
    ''' Tile goals that still play a sound. A goal is set to Nothing (0) once reached, so its sound
    ''' plays at most once per run.
    ''' </summary>
    Public Obiettivi_Punteggio() As Integer = {2048, 4096, 8192}
    'Suoni per ricci... (FX windows)
    Private Suono1 = New SoundPlayer("C:\Windows\Media\chord.wav")    'suona in vista win...
    Private Suono2 = New SoundPlayer("C:\Windows\Media\tada.wav")
    Private Suono3 = New SoundPlayer("C:\Windows\Media\notify.wav")
    Private Suono4 = New SoundPlayer(My.Resources.win)
    Private Suono5 = New SoundPlayer(My.Resources.VGOMyMove)
#End Region

    ''' <summary>
    ''' The order matters: the matrix must be filled with 1s and Stato_eventi set to Azzerato before
    ''' Random_Matrice4x4_2048 runs, so that it places two tiles. The PictureBoxes must exist before
    ''' Visualizza_Immagine_Celle2048 indexes them. Max_Potenza_Raggiunta starts at 0 here, so the
    ''' top-tile picture stays empty until the first merge.
    ''' </summary>
    Private Sub Form1_2048_Game_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'ricominciare gioco
        Nuovo_Record = False
        Scambio_ok = True
        Scambio_ok_Back = True
        Mosse_Auto = True
        'set dei comandi che devono essere inizializzati come False
        Move_R = False
        Move_L = False
        Move_U = False
        Move_D = False
        'inizializza valori matrice
        Inizializza_Matrice2048(Matrice4x4)
        Stato_eventi = Stato.Azzerato
        Application.DoEvents()
        'Creo hi- griglie 4x4
        CreaSchema4X4Classic2048()
        Application.DoEvents()
        'crea 2 elementi random
        Random_Matrice4x4_2048(Matrice4x4)
        Application.DoEvents()
        Visualizza_Immagine_Celle2048(Matrice4x4)
        Application.DoEvents()
        ' copia matrice in back1
        Copia_Matrice2048(Matrice4x4, Matrice_Back1)
        Application.DoEvents()
        Text = Text & " v.6.1.1 "
        TextBox_Nome.BackColor = Color.Yellow
    End Sub

#Region "Panela"
    ''' <summary>
    ''' Builds the 16 cell PictureBoxes row by row inside Panel1, each 84 px square with a 2 px gap,
    ''' starting at (13, 12). For example, cell row 2, column 3 sits at X = 13 + 2*86 = 185 and Y =
    ''' 12 + 86 = 98. It replaces whatever Panel1 held before.
    ''' </summary>
    Sub CreaSchema4X4Classic2048() 'crea screen ==> mat_4X4
        Dim X, Y, cont2, zoom As Integer
        Panel1.Controls.Clear()
        ReDim Mat4x4Pict_2048(16)     ' - ricostruisce i 4x4 esatti dinamicamente...
        Y = 12 : cont2 = 0 : zoom = 84  'x e y
        For i = 1 To 4
            X = 13
            For j = 1 To 4
                cont2 += 1
                Mat4x4Pict_2048(cont2) = New PictureBox
                'dimmensiona
                Mat4x4Pict_2048(cont2).AutoSize = False
                Mat4x4Pict_2048(cont2).Font = New Font("Arial", 12, FontStyle.Bold)
                Mat4x4Pict_2048(cont2).Size = New Size(zoom, zoom)
                Mat4x4Pict_2048(cont2).Location = New Point(X, Y)
                Mat4x4Pict_2048(cont2).BackColor = Color.Bisque
                Mat4x4Pict_2048(cont2).ForeColor = Color.Maroon
                Mat4x4Pict_2048(cont2).Name = "Cella_" & i.ToString & "-" & j.ToString
                Mat4x4Pict_2048(cont2).Text = j.ToString
                ' The "row-column" Tag is the only link between a PictureBox and its board cell.
                ' Visualizza_Immagine_Celle2048 matches on it.
                Mat4x4Pict_2048(cont2).Tag = i.ToString & "-" & j.ToString
                Mat4x4Pict_2048(cont2).BackgroundImageLayout = ImageLayout.Center
                Panel1.Controls.Add(Mat4x4Pict_2048(cont2)) 'aggiunge al panel 1
                ' Both branches add the same step, so spacing is uniform whatever the Mod 3
                ' result.
                If cont2 Mod 3 = 0 Then
                    X = X + (zoom + 2)
                Else : X = X + (zoom + 2)
                End If
            Next
            If i Mod 3 = 0 Then
                Y = Y + (zoom + 2)
            Else : Y = Y + (zoom + 2)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when a move in Direz would change the board. That happens if an empty cell has
    ''' a tile right behind it (on the side the tiles come from), or if two equal tiles touch along
    ''' that axis. For example, a row 4,1,1,1 gives False for "L" and True for "R", because column 2
    ''' is empty with a 4 to its left. An unknown Direz returns False.
    ''' </summary>
    Function Consenso_Mosse(ByRef Matr2048(,) As Integer, Direz As String) As Boolean  'Check_mosse 1°Tentativo
        Consenso_Mosse = False
        Select Case Direz
            Case "U" 'verifica se è possibile la mossa in Up
                For i = 1 To 3
                    For j = 4 To 1 Step -1
                        If Matr2048(i, j) = Matr2048(i + 1, j) And Matr2048(i, j) > 1 Then Consenso_Mosse = True
                        If Matr2048(i, j) = 1 And Matr2048(i + 1, j) > 1 Then Consenso_Mosse = True
                    Next
                Next
            Case "L" 'case "L"
                For i = 1 To 4
                    For j = 1 To 3
                        If Matr2048(i, j) = Matr2048(i, j + 1) And Matr2048(i, j) > 1 Then Consenso_Mosse = True
                        If Matr2048(i, j) = 1 And Matr2048(i, j + 1) > 1 Then Consenso_Mosse = True
                    Next
                Next
            Case "D" 'Case "D"
                For i = 4 To 2 Step -1
                    For j = 1 To 4
                        If Matr2048(i, j) = 1 And Matr2048(i - 1, j) > 1 Then Consenso_Mosse = True
                        If Matr2048(i, j) = Matr2048(i - 1, j) And Matr2048(i, j) > 1 Then Consenso_Mosse = True
                    Next
                Next
            Case "R" 'case "R"
                For i = 1 To 4
                    For j = 4 To 2 Step -1
                        If Matr2048(i, j) = 1 And Matr2048(i, j - 1) > 1 Then Consenso_Mosse = True
                        If Matr2048(i, j) = Matr2048(i, j - 1) And Matr2048(i, j) > 1 Then Consenso_Mosse = True
                    Next
                Next
        End Select
    End Function

#Region "Comandi UDLR"
    ''' <summary>
    ''' Every direction handler follows the same steps: save an undo copy if the move is possible,
    ''' clear Scambio_ok, run the shift-and-merge routine, then add a tile and redraw if anything
    ''' changed. If nothing changed, it checks whether any move remains. Keyboard and auto-play call
    ''' these handlers directly.
    ''' </summary>
    Private Sub But_UP_Click(sender As Object, e As EventArgs) Handles But_UP.Click
        ' Prevents a second move from starting while the DoEvents calls inside this one process
        ' more keys or clicks.
        If Mossa_in_corso Then Exit Sub Else Mossa_in_corso = True
        Move_U = Consenso_Mosse(Matrice4x4, "U")
        'copia matrice.. se è possibile la mossa
        If Move_U Then
            Copia_Matrice2048(Matrice4x4, Matrice_Back1)
            Scambio_ok_Back = Scambio_ok
            Punteggio_Back = Punteggio : Mosse_Back = mosse
        End If
        'altrimenti è inutile copiare la matrice....
        Scambio_ok = False : Application.DoEvents()
        Elabora_Matrice4x4_UP(Matrice4x4) : Application.DoEvents()
        ' A change always frees at least one cell (set to 1), so Random_Matrice4x4_2048 always
        ' finds a place for the new tile.
        If Scambio_ok Then
            Random_Matrice4x4_2048(Matrice4x4) : Application.DoEvents()
            Visualizza_Immagine_Celle2048(Matrice4x4) : Application.DoEvents()
        Else
            verifica_Mosse(Matrice4x4) : Application.DoEvents()
        End If
        cambia_colore_P(sender)
        Mossa_in_corso = False
    End Sub

    ''' <summary>
    ''' Same sequence as But_UP_Click, with tiles moving toward row 4.
    ''' </summary>
    Private Sub But_Down_Click(sender As Object, e As EventArgs) Handles But_Down.Click
        If Mossa_in_corso Then Exit Sub Else Mossa_in_corso = True
        Move_D = Consenso_Mosse(Matrice4x4, "D")
        If Move_D Then
            Copia_Matrice2048(Matrice4x4, Matrice_Back1)
            Scambio_ok_Back = Scambio_ok
            Punteggio_Back = Punteggio : Mosse_Back = mosse
        End If
        Scambio_ok = False : Application.DoEvents()
        Elabora_Matrice4x4_Down(Matrice4x4) : Application.DoEvents()
        If Scambio_ok Then
            Random_Matrice4x4_2048(Matrice4x4) : Application.DoEvents()
            Visualizza_Immagine_Celle2048(Matrice4x4) : Application.DoEvents()
        Else
            verifica_Mosse(Matrice4x4) : Application.DoEvents()
        End If
        cambia_colore_P(sender)
        Mossa_in_corso = False
    End Sub

    ''' <summary>
    ''' Same sequence as But_UP_Click, with tiles moving toward column 4.
    ''' </summary>
    Private Sub But_R_Click(sender As Object, e As EventArgs) Handles But_R.Click
        If Mossa_in_corso Then Exit Sub Else Mossa_in_corso = True
        Move_R = Consenso_Mosse(Matrice4x4, "R")
        If Move_R Then
            Copia_Matrice2048(Matrice4x4, Matrice_Back1)
            Scambio_ok_Back = Scambio_ok
            Punteggio_Back = Punteggio : Mosse_Back = mosse
        End If
        Scambio_ok = False : Application.DoEvents()
        Elabora_Matrice4x4_Right(Matrice4x4) : Application.DoEvents()
        If Scambio_ok Then
            Random_Matrice4x4_2048(Matrice4x4) : Application.DoEvents()
            Visualizza_Immagine_Celle2048(Matrice4x4) : Application.DoEvents()
        Else
            verifica_Mosse(Matrice4x4) : Application.DoEvents()
        End If
        cambia_colore_P(sender)
        Mossa_in_corso = False
    End Sub

    ''' <summary>
    ''' Same sequence as But_UP_Click, with tiles moving toward column 1.
    ''' </summary>
    Private Sub But_L_Click(sender As Object, e As EventArgs) Handles But_L.Click
        If Mossa_in_corso Then Exit Sub Else Mossa_in_corso = True
        Move_L = Consenso_Mosse(Matrice4x4, "L")
        If Move_L Then
            Copia_Matrice2048(Matrice4x4, Matrice_Back1)
            Scambio_ok_Back = Scambio_ok
            Punteggio_Back = Punteggio : Mosse_Back = mosse
        End If
        Scambio_ok = False : Application.DoEvents()
        Elabora_Matrice4x4_Left(Matrice4x4) : Application.DoEvents()
        If Scambio_ok Then
            Random_Matrice4x4_2048(Matrice4x4) : Application.DoEvents()
            Visualizza_Immagine_Celle2048(Matrice4x4) : Application.DoEvents()
        Else
            verifica_Mosse(Matrice4x4) : Application.DoEvents()
        End If
        cambia_colore_P(sender)
        Mossa_in_corso = False
    End Sub

    Private Sub Back1PassoToolStrip_Click(sender As Object, e As EventArgs) Handles Back1PassoToolStrip.Click
        ' Only one level is stored. Repeating this restores the same board, score and move count
        ' again.
        Copia_Matrice2048(Matrice_Back1, Matrice4x4)
        Punteggio = Punteggio_Back
        Application.DoEvents()
        ' Max_Potenza_Raggiunta is not part of the undo copy, so the top-tile picture and goal
        ' sounds keep the highest value reached before the undo.
        Visualizza_Immagine_Celle2048(Matrice4x4)
        Scambio_ok = Scambio_ok_Back
        mosse = Mosse_Back
    End Sub
#End Region

#Region "Codici Arrows keys"
    ''' <summary>
    ''' Runs before the focused control sees the key, so the arrow keys drive moves even when a
    ''' button or text box has focus.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Application.DoEvents()
        Select Case keyData
            Case Keys.Down
                But_Down.Focus()
                ' The button is passed as sender so that cambia_colore_P can read its Tag and
                ' highlight it.
                But_Down_Click(But_Down, New EventArgs)
            Case Keys.Up
                But_UP.Focus()
                But_UP_Click(But_UP, New EventArgs)
            Case Keys.Left
                But_L.Focus()
                But_L_Click(But_L, New EventArgs)
            Case Keys.Right
                But_R.Focus()
                But_R_Click(But_R, New EventArgs)
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
        ' Returning True marks the arrow keys as handled; other keys go on to the form and the
        ' focused control.
        Return True
    End Function
#End Region

#End Region
#Region "Procedure Population"
    'Key Navigati on Cambia colore pulsante attivato
    Sub cambia_colore_P(sender As Object)
        ' sender is Object, so .tag is read late-bound. The button whose Tag equals L, R, U or D
        ' is highlighted and the others are reset to white.
        Dim vt As String = sender.tag
        But_L.BackColor = Color.White
        But_R.BackColor = Color.White
        But_UP.BackColor = Color.White
        But_Down.BackColor = Color.White
        Select Case vt
            Case "L"
                But_L.BackColor = Color.DarkOliveGreen
            Case "R"
                But_R.BackColor = Color.DarkOliveGreen
            Case "U"
                But_UP.BackColor = Color.DarkOliveGreen
            Case "D"
                But_Down.BackColor = Color.DarkOliveGreen
        End Select
        ' The move counter rises on every handled press, including presses that changed nothing.
        mosse += 1
    End Sub

    'ultima potenza raggiunta
    Sub Verifica_Ultima_Potenza(P As Integer)
        ' Called once per merge, so each merge pauses the UI thread 200 ms. A move with three
        ' merges waits 600 ms.
        Application.DoEvents()     'giusto per far pulire gli stracci a fine partita!!
        Threading.Thread.Sleep(200)
        Ultima_Potenza = P
        'se l'ultima potenza è superiore alla massima allora setta un max
        If Ultima_Potenza > Max_Potenza_Raggiunta Then Max_Potenza_Raggiunta = Ultima_Potenza
        'play nella sezione settata nel file
        If Max_Potenza_Raggiunta = 2048 And Obiettivi_Punteggio(0) = 2048 Then Suono4.play() : Obiettivi_Punteggio(0) = Nothing
        If Max_Potenza_Raggiunta = 4096 And Obiettivi_Punteggio(1) = 4096 Then Suono4.play() : Obiettivi_Punteggio(1) = Nothing
        If Max_Potenza_Raggiunta = 8192 And Obiettivi_Punteggio(2) = 8192 Then Suono4.play() : Obiettivi_Punteggio(2) = Nothing
        Application.DoEvents()
    End Sub

#Region "Elaborazioni Mosse"
    ''' <summary>
    ''' Moves tiles toward row 4. Each pass scans from row 4 upward: it shifts a tile into an empty
    ''' cell, merges equal neighbours (doubling the lower one and emptying the upper one), then
    ''' shifts again. With NumericUpDown1 at 1, a column of 2,2,2,2 (top to bottom) becomes 1,2,2,4
    ''' and scores 4. With a value of 3 or more, pass 2 merges again and the column ends as 1,1,4,4,
    ''' scoring 8.
    ''' </summary>
    Sub Elabora_Matrice4x4_Down(ByRef Matr2048(,) As Integer)
        Dim Verifica_continua, cont_Shell As Integer
        cont_Shell = 0 : Scambio_ok = False
        ' The number of passes comes from NumericUpDown1. At 0, no merge pass runs and only the
        ' final shifting loop acts.
        While cont_Shell < NumericUpDown1.Value 'accellera/decellera random - verifica
            For i = 4 To 2 Step -1
                For j = 1 To 4
                    If Matr2048(i, j) = 1 And Matr2048(i - 1, j) > 1 Then Matr2048(i, j) = Matr2048(i - 1, j) : Matr2048(i - 1, j) = 1 : Scambio_ok = True
                    ' Merges happen only on passes 0 and 2, so one move can merge a tile that was
                    ' itself produced by an earlier pass.
                    If cont_Shell = 0 Or cont_Shell = 2 Then
                        ' Each merge adds the new tile value to the score, plays a sound, pumps
                        ' messages and updates the highest tile and goals.
                        If Matr2048(i, j) = Matr2048(i - 1, j) And Matr2048(i, j) > 1 Then Matr2048(i, j) *= 2 : Matr2048(i - 1, j) = 1 : Punteggio += Matr2048(i, j) : Scambio_ok = True : Suono5.play() : Application.DoEvents() : Verifica_Ultima_Potenza(Matr2048(i, j))
                    End If
                    If Matr2048(i, j) = 1 And Matr2048(i - 1, j) > 1 Then Matr2048(i, j) = Matr2048(i - 1, j) : Matr2048(i - 1, j) = 1 : Scambio_ok = True
                Next
            Next
            cont_Shell += 1
        End While
        'condizioni in cui la mossa consente scambio....>>>
        Verifica_continua = 1
        'correzione errore.... ES: Down
        While Verifica_continua = 1
            Verifica_continua = 0
            For i = 4 To 2 Step -1
                For j = 1 To 4
                    If Matr2048(i, j) = 1 And Matr2048(i - 1, j) > 1 Then Matr2048(i, j) = Matr2048(i - 1, j) : Matr2048(i - 1, j) = 1 : Verifica_continua = 1 : Scambio_ok = True
                Next
            Next
        End While
    End Sub

    ''' <summary>
    ''' Mirror of Elabora_Matrice4x4_Down, with tiles moving toward row 1. Each row pair is scanned
    ''' from column 4 to column 1.
    ''' </summary>
    Public Sub Elabora_Matrice4x4_UP(ByRef Matr2048(,) As Integer)
        Dim Verifica_continua, cont_Shell As Integer
        cont_Shell = 0
        Scambio_ok = False
        While cont_Shell < NumericUpDown1.Value 'evita comparsa di elemento casuale  su un elemento già presente
            For i = 1 To 3
                For j = 4 To 1 Step -1
                    If Matr2048(i, j) = 1 And Matr2048(i + 1, j) > 1 Then Matr2048(i, j) = Matr2048(i + 1, j) : Matr2048(i + 1, j) = 1 : Scambio_ok = True
                    If cont_Shell = 0 Or cont_Shell = 2 Then
                        If Matr2048(i, j) = Matr2048(i + 1, j) And Matr2048(i, j) > 1 Then Matr2048(i, j) *= 2 : Matr2048(i + 1, j) = 1 : Punteggio += Matr2048(i, j) : Scambio_ok = True : Suono5.play() : Application.DoEvents() : Verifica_Ultima_Potenza(Matr2048(i, j))
                    End If
                    If Matr2048(i, j) = 1 And Matr2048(i + 1, j) > 1 Then Matr2048(i, j) = Matr2048(i + 1, j) : Matr2048(i + 1, j) = 1 : Scambio_ok = True
                Next
            Next
            cont_Shell += 1
        End While
        Verifica_continua = 1
        While Verifica_continua = 1
            Verifica_continua = 0
            For i = 1 To 3
                For j = 4 To 1 Step -1
                    If Matr2048(i, j) = 1 And Matr2048(i + 1, j) > 1 Then Matr2048(i, j) = Matr2048(i + 1, j) : Matr2048(i + 1, j) = 1 : Verifica_continua = 1 : Scambio_ok = True
                Next
            Next
        End While
    End Sub

    ''' <summary>
    ''' Mirror of Elabora_Matrice4x4_Down along rows, with tiles moving toward column 1.
    ''' </summary>
    Public Sub Elabora_Matrice4x4_Left(ByRef Matr2048(,) As Integer)
        Dim Verifica_continua, cont_Shell As Integer
        cont_Shell = 0
        Scambio_ok = False
        While cont_Shell < NumericUpDown1.Value 'evita comparsa di elemento casuale  su un elemento già presente
            For i = 1 To 4
                For j = 1 To 3
                    If Matr2048(i, j) = 1 And Matr2048(i, j + 1) > 1 Then Matr2048(i, j) = Matr2048(i, j + 1) : Matr2048(i, j + 1) = 1 : Scambio_ok = True
                    If cont_Shell = 0 Or cont_Shell = 2 Then
                        If Matr2048(i, j) = Matr2048(i, j + 1) And Matr2048(i, j) > 1 Then Matr2048(i, j) *= 2 : Matr2048(i, j + 1) = 1 : Punteggio += Matr2048(i, j) : Scambio_ok = True : Suono5.play() : Application.DoEvents() : Verifica_Ultima_Potenza(Matr2048(i, j))
                    End If
                    If Matr2048(i, j) = 1 And Matr2048(i, j + 1) > 1 Then Matr2048(i, j) = Matr2048(i, j + 1) : Matr2048(i, j + 1) = 1 : Scambio_ok = True
                Next
            Next
            cont_Shell += 1
        End While
        Verifica_continua = 1
        While Verifica_continua = 1
            Verifica_continua = 0
            For i = 1 To 4
                For j = 1 To 3
                    If Matr2048(i, j) = 1 And Matr2048(i, j + 1) > 1 Then Matr2048(i, j) = Matr2048(i, j + 1) : Matr2048(i, j + 1) = 1 : Verifica_continua = 1 : Scambio_ok = True
                Next
            Next
        End While
    End Sub

    ''' <summary>
    ''' Mirror of Elabora_Matrice4x4_Down along rows, with tiles moving toward column 4.
    ''' </summary>
    Public Sub Elabora_Matrice4x4_Right(ByRef Matr2048(,) As Integer)
        Dim Verifica_continua, cont_Shell As Integer
        cont_Shell = 0
        Scambio_ok = False
        While cont_Shell < NumericUpDown1.Value 'evita comparsa di elemento casuale  su un elemento già presente
            For i = 1 To 4
                For j = 4 To 2 Step -1
                    If Matr2048(i, j) = 1 And Matr2048(i, j - 1) > 1 Then Matr2048(i, j) = Matr2048(i, j - 1) : Matr2048(i, j - 1) = 1 : Scambio_ok = True
                    If cont_Shell = 0 Or cont_Shell = 2 Then
                        If Matr2048(i, j) = Matr2048(i, j - 1) And Matr2048(i, j) > 1 Then Matr2048(i, j) *= 2 : Matr2048(i, j - 1) = 1 : Punteggio += Matr2048(i, j) : Scambio_ok = True : Suono5.play() : Application.DoEvents() : Verifica_Ultima_Potenza(Matr2048(i, j))
                    End If
                    If Matr2048(i, j) = 1 And Matr2048(i, j - 1) > 1 Then Matr2048(i, j) = Matr2048(i, j - 1) : Matr2048(i, j - 1) = 1 : Scambio_ok = True
                Next
            Next
            cont_Shell += 1
        End While
        Verifica_continua = 1
        While Verifica_continua = 1
            Verifica_continua = 0
            For i = 1 To 4
                For j = 4 To 2 Step -1
                    If Matr2048(i, j) = 1 And Matr2048(i, j - 1) > 1 Then Matr2048(i, j) = Matr2048(i, j - 1) : Matr2048(i, j - 1) = 1 : Verifica_continua = 1 : Scambio_ok = True
                Next
            Next
        End While
    End Sub
#End Region

#End Region

#Region "Matrice Funzioni"

    ''' <summary>
    ''' Empties every cell by setting it to 1. It also turns off goal sounds already reached in the
    ''' saved record.
    ''' </summary>
    Public Sub Inizializza_Matrice2048(ByRef Matr2048(,) As Integer)
        For i = 1 To 4
            For j = 1 To 4
                Matr2048(i, j) = 1
            Next
        Next
        ' For example, a saved maximum of 4096 clears the 2048 and 4096 goals, so only reaching
        ' 8192 plays the sound. Cleared goals are not restored later in the run.
        Select Case My.Settings.Max_Valore
            Case 2048
                Obiettivi_Punteggio(0) = Nothing
            Case 4096
                Obiettivi_Punteggio(0) = Nothing : Obiettivi_Punteggio(1) = Nothing
            Case 8192
                Obiettivi_Punteggio(0) = Nothing : Obiettivi_Punteggio(1) = Nothing : Obiettivi_Punteggio(2) = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Copies only indices 1 to 4, which is the whole playable board. Row 0 and column 0 of the
    ''' target are left untouched.
    ''' </summary>
    Public Sub Copia_Matrice2048(ByRef Matr2048(,) As Integer, ByRef CopiaMatrice(,) As Integer)
        For i = 1 To 4
            For j = 1 To 4
                CopiaMatrice(i, j) = Matr2048(i, j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Called only after a move changed nothing. It decides whether any move remains by looking for
    ''' an empty cell or for two equal neighbours in a row or a column.
    ''' </summary>
    Sub verifica_Mosse(ByRef Matr2048(,) As Integer)  '2°Verifica variabile
        Application.DoEvents()
        Dim Ver_Mosse As Boolean = False
        For i = 1 To 4
            For j = 1 To 4
                If Matr2048(i, j) = 1 Then Ver_Mosse = True
            Next
        Next
        For i = 1 To 4
            For j = 1 To 3
                If Matr2048(i, j) = Matr2048(i, j + 1) Then Ver_Mosse = True
            Next
        Next
        For i = 1 To 3
            For j = 4 To 1 Step -1
                If Matr2048(i, j) = Matr2048(i + 1, j) Then Ver_Mosse = True
            Next
        Next
        ' In manual play a stuck board produces a sound and a message. In auto-play no message is
        ' shown.
        If Ver_Mosse = False And AutoOn = False Then
            Threading.Thread.Sleep(100)
            Suono1.play()
            Application.DoEvents()
            MsgBox(" Non ci sono coppie possibili, Cambia pulsante o Ritenta ")
        Else
            ' Mosse_Auto = False tells Button_Auto_Click that a move was blocked, so it may force
            ' an Up move. When the board is fully stuck, AutoOn is cleared, which stops the auto
            ' loop.
            If Ver_Mosse = False And AutoOn = True Then Mosse_Auto = False : Application.DoEvents()
            If Scambio_ok = False And AutoOn = True And Ver_Mosse = True Then Mosse_Auto = False : Application.DoEvents()
            If Scambio_ok = False And AutoOn = True And Ver_Mosse = False Then AutoOn = False : Application.DoEvents()
        End If
    End Sub

    'MATRICE random
    Sub Random_Matrice4x4_2048(ByRef Matr2048(,) As Integer)
        ' Puts a 2 or 4 on a random empty cell by drawing random cells until it finds one equal to
        ' 1. It needs at least one empty cell, or the inner loop never ends.
        Dim Iran, Jran As Integer
        Dim RanNum As New Random
        Dim aRandom() As Integer = {1, 2, 3, 4}
        Dim bRandom() As Integer = {1, 2, 3, 4}
        Application.DoEvents()
        ' The first pass places one tile. If Stato_eventi was Azzerato it switches to Avviato and
        ' loops once more, so a new game starts with two tiles.
        While True
            Do
                Iran = aRandom(RanNum.Next(0, 4))
                Jran = bRandom(RanNum.Next(0, 4))
                If Matr2048(Iran, Jran) = 1 Then
                    'assegna 2 random dall'array
                    Matr2048(Iran, Jran) = Rand_2_4()
                    Exit Do
                End If
            Loop
            If Stato_eventi <> Stato.Azzerato Then Exit While
            Stato_eventi = Stato.Avviato : Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Returns 2 four times in five and 4 once in five, by drawing from the five-entry array. A
    ''' fresh Random seeded from a new Guid is used on each call.
    ''' </summary>
    Function Rand_2_4() As Integer
        Dim Ransol As New Random(Guid.NewGuid().GetHashCode())
        Dim aRandSol() As Integer = {2, 2, 2, 2, 4}
        Return aRandSol(Ransol.Next(0, 5))
    End Function


    ' Elabora immagini matrice 4x4
    Sub Visualizza_Immagine_Celle2048(ByRef Matr2048(,) As Integer)
        ' Finds each PictureBox's board cell by comparing its Tag with all 16 "row-column" keys,
        ' then shows the ImageList image for that tile value. A value of 1 clears the image. It
        ' then shows the highest tile in PictureBox1, saves a beaten record and refreshes the
        ' labels and status.
        For i = 1 To 16
            Dim Coppia_Ij As String = ""
            Coppia_Ij = Mat4x4Pict_2048(i).Tag
            For j = 1 To 4
                For h = 1 To 4
                    Dim Key As String = j & "-" & h
                    If Key = Coppia_Ij Then
                        ' The ImageList index equals log2(value) - 1; for example, 64 uses index
                        ' 5. Values outside 2 to 8192 leave the previous image in place.
                        Select Case Matr2048(j, h)
                            Case 1
                                Mat4x4Pict_2048(i).Image = Nothing
                            Case 2
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(0)
                            Case 4
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(1)
                            Case 8
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(2)
                            Case 16
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(3)
                            Case 32
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(4)
                            Case 64
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(5)
                            Case 128
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(6)
                            Case 256
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(7)
                            Case 512
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(8)
                            Case 1024
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(9)
                            Case 2048
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(10)
                            Case 4096
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(11)
                            Case 8192
                                Mat4x4Pict_2048(i).Image = ImageList1.Images(12)
                        End Select
                    End If
                Next
            Next
        Next
        'potenza massima raggiunta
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
        ' A positive difference means the current score beats the saved record. The player name,
        ' score, move count and highest tile are then written to My.Settings and saved on every
        ' redraw while the lead lasts.
        Dim Parz As Integer = Punteggio - My.Settings.Record
        ' Nuovo_Record is reset only on Load, so the record sound and the red label happen at most
        ' once per run.
        If Parz > 0 Then Giocatore = TextBox_Nome.Text : My.Settings.Record = Punteggio : My.Settings.Mosse_Rec = mosse : My.Settings.Nome = Giocatore : My.Settings.Max_Valore = Max_Potenza_Raggiunta : My.Settings.Save() : Application.DoEvents() : Threading.Thread.Sleep(200) : If Nuovo_Record = False Then Nuovo_Record = True : Suono2.play() : Label1.ForeColor = Color.Red : Application.DoEvents()
        Label1.Text = "Punteggio Record: " & My.Settings.Record
        Label2.Text = "Mosse: " & My.Settings.Mosse_Rec
        Label3.Text = "Record di: " & My.Settings.Nome
        Label4.Text = "Max_Val: " & My.Settings.Max_Valore
        TSLabel_Stato.Text = "Stato: " & "Punteggio " & Punteggio & "   Mosse " & mosse
        Refresh()
        Application.DoEvents()
    End Sub

#End Region

    ''' <summary>
    ''' Starts a new game. Score and moves go to 0, the highest tile to 2, and the board is emptied.
    ''' Stato_eventi is set back to Azzerato so two tiles are placed. Resetting mosse also restarts
    ''' the timer clock.
    ''' </summary>
    Private Sub AzzeraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AzzeraToolStripMenuItem.Click
        Stato_eventi = Stato.Azzerato
        Punteggio = 0
        mosse = 0
        Max_Potenza_Raggiunta = 2
        Inizializza_Matrice2048(Matrice4x4)
        Random_Matrice4x4_2048(Matrice4x4) 'crea 2 elementi random
        ' The undo copy is set to the new board, so undoing right after a reset cannot bring back
        ' the old game.
        Copia_Matrice2048(Matrice4x4, Matrice_Back1) : Punteggio_Back = 0 : Mosse_Back = 0
        Visualizza_Immagine_Celle2048(Matrice4x4)
        Scambio_ok = True  'necessario! Dopo AzzeraToolStripMenuItem.Click setto Scambio_ok...
    End Sub

    ''' <summary>
    ''' Saves settings, then End stops the whole process at once, without closing the forms
    ''' normally.
    ''' </summary>
    Private Sub EsciToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EsciToolStripMenuItem.Click
        My.Settings.Save()
        End
    End Sub

    ''' <summary>
    ''' Hides the game form and shows the default instance of LoginForm1.
    ''' </summary>
    Private Sub TextBox_Nome_Click(sender As Object, e As EventArgs) Handles TextBox_Nome.Click
        Visible = False
        LoginForm1.Show()
    End Sub

    Private Sub Timer1_Tick(eventSender As Object, eventArgs As EventArgs) Handles Timer1.Tick
        ' Until the first move the clock is shown and Partenza keeps resetting, so elapsed time
        ' counts from the first move.
        If mosse = 0 Then
            lblInfo.Text = DateTime.Now.ToString()
            Partenza = Date.Now
        Else
            ' Subtracting the OLE Automation values gives the elapsed time in days. That number is
            ' turned back into a Date counted from the OLE base date, so its time part is the
            ' elapsed time.
            Tempo = Date.FromOADate(DateTime.Now.ToOADate - Partenza.ToOADate)
            lblInfo.Text = "Tempo:        " & Tempo
        End If
    End Sub
    'Crazy_Code
    Private Sub Button_Auto_Click(sender As Object, e As EventArgs) Handles Button_Auto.Click
        ' Plays up to 3000 rounds of Down, Left, Down, Left. Every 10th round it adds a Right. On
        ' every 500th round, if a move was blocked (Mosse_Auto False), it forces one Up. It checks
        ' AutoOn between moves, and AutoOn is cleared either by the Stop button (handled during
        ' DoEvents) or by verifica_Mosse when the board is stuck.
        AutoOn = True
        For z = 1 To 3000
            If AutoOn = False Then Exit Sub  'verifica se bottone è acceso...
            Application.DoEvents()
            But_Down_Click(But_Down, New EventArgs)
            If AutoOn = False Then Exit Sub  'verifica se bottone è acceso...
            Application.DoEvents()
            But_L_Click(But_L, New EventArgs)
            If AutoOn = False Then Exit Sub  'verifica se bottone è acceso...
            Application.DoEvents()
            But_Down_Click(But_Down, New EventArgs)
            If AutoOn = False Then Exit Sub  'verifica se bottone è acceso...
            Application.DoEvents()
            But_L_Click(But_L, New EventArgs)
            If AutoOn = False Then Exit Sub  'verifica se bottone è acceso...
            If z Mod 10 = 0 Then But_R_Click(But_R, New EventArgs)
            If AutoOn = False Then Exit Sub
            ' Mosse_Auto is set back to True before the forced Up, so a later blocked move is
            ' needed before the next forced Up.
            If Mosse_Auto = False And z Mod 500 = 0 Then Mosse_Auto = True : But_UP_Click(But_UP, New EventArgs) : Application.DoEvents() 'forza click bottone up
        Next
        ' Cleared when the loop ends normally, so verifica_Mosse goes back to showing the no-moves
        ' message in manual play.
        AutoOn = False
    End Sub

    ''' <summary>
    ''' Only clears AutoOn. The auto loop notices it at its next check, between moves.
    ''' </summary>
    Private Sub Butt_Stop_Click(sender As Object, e As EventArgs) Handles Butt_Stop.Click
        AutoOn = False
        Application.DoEvents()
    End Sub

End Class  '----------------------------------------------------------------------------------------
