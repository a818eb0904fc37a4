''' <summary>
''' Runs a tank-versus-UFO shooting game in one window. CreateGameField stores the window handle and
''' builds the UFOs, the tank, their bullet slots and four message banners from the shared screen
''' size and the count properties. The caller then drives play by calling Render once per frame and
''' TankShoot on demand. Render moves the tank, moves every bullet while testing hits and rescaling
''' all speeds to the number of bullets in flight, moves the UFOs with random drift, dodging and
''' firing, and then respawns downed or escaped UFOs and resets a hit tank. The position, velocity
''' and hit flags of objTank and objUFO are read and written by each step in turn. Setting Paused
''' draws or removes a banner, and setting GameOver to True blocks in a redraw loop until
''' GameOverConfirmed becomes True.
''' </summary>
Public Class clsGameEngine
    Inherits clsSound

    ''' <summary>
    ''' Passed to every Draw, UnDraw and Move call; only CreateGameField assigns it, so anything
    ''' drawn before that call gets IntPtr.Zero.
    ''' </summary>
    Dim ScreenWinHandle As IntPtr
    ''' <summary>
    ''' Shared, and read by CreateUFO, CreateTank, CreateGameMessages and every move, so they must
    ''' be set before CreateGameField runs.
    ''' </summary>
    Public Shared ScreenWidth As Integer 'width of the screen
    Public Shared ScreenHeight As Integer 'height of the screen
    ''' <summary>
    ''' Sized to NumOfUFOs by CreateUFO, and every loop here walks 0 to NumOfUFOs - 1, so changing
    ''' NumberOfUFOs without calling CreateGameField again leaves the count and the array out of
    ''' step.
    ''' </summary>
    Public objUFO() As clsUFO
    Public objTank As clsTank
    Public Shared BackgroundImage As Image
    ''' <summary>
    ''' Slot order is fixed: 0 Game Over, 1 Paused, 2 tank wins, 3 UFOs win, as filled by
    ''' CreateGameMessages and read by Redraw and the Paused setter.
    ''' </summary>
    Public objGameMessages(3) As clsGameMessages 'array of game message objects
    ''' <summary>
    ''' Must equal the four slots of objGameMessages, since CreateGameMessages indexes the array up
    ''' to this count minus one.
    ''' </summary>
    Dim NumOfMessages As Integer = 4
    ''' <summary>
    ''' CreateUFO builds UFOs only for indices 0 to 5 and the enemy cap in MoveBullets covers 1 to
    ''' 6, so this must stay within that range.
    ''' </summary>
    Dim NumOfUFOs As Integer = 1 'number of UFOs on the game field
    Dim BulletsPerUFO As Integer = 3  'maximum number of bullets per UFO
    Dim BulletsPerTank As Integer = 3 'maximum number of bullets per tank
    Dim blnGameOver As Boolean = False 'Game state
    Public TankWins As Boolean = False 'Shows who won
    Dim blnPaused As Boolean = False 'Pause state
    ''' <summary>
    ''' Only read by the GameOver setter's loop; the form must set it True for that setter to
    ''' return.
    ''' </summary>
    Public GameOverConfirmed As Boolean = False 'Flag to pause gameover thread until Form Closes


    'Number of UFOs
    Public Property NumberOfUFOs() As Integer
        Get
            Return NumOfUFOs
        End Get
        Set(ByVal value As Integer)
            NumOfUFOs = value
        End Set
    End Property

    'Max Bullets per ufo
    Public Property MaxBulletsPerUFO() As Integer
        Get
            Return BulletsPerUFO
        End Get
        Set(ByVal value As Integer)
            ' Bullet slots are created from this value in CreateUFO and every bullet loop is
            ' bounded by it, so set it before CreateGameField.
            BulletsPerUFO = value
        End Set
    End Property

    'Max Bullets per Tank
    Public Property MaxBulletsPerTank() As Integer
        Get
            Return BulletsPerTank
        End Get
        Set(ByVal value As Integer)
            ' Same rule as MaxBulletsPerUFO: CreateTank builds this many slots and the tank bullet
            ' loops assume exactly that many.
            BulletsPerTank = value
        End Set
    End Property

    'Game state
    Public Property GameOver() As Boolean
        Get
            Return blnGameOver
        End Get
        Set(ByVal value As Boolean)
            blnGameOver = value
            Try
                If blnGameOver = True Then 'show game over
                    ' Redraw pumps window messages through Application.DoEvents inside its bullet
                    ' loops, which lets the form set GameOverConfirmed while this keeps
                    ' repainting; if a redraw throws, the empty Catch ends the wait silently.
                    Do Until GameOverConfirmed = True 'Hold thread until user clicks on close. Back in here when done.
                        Redraw()
                    Loop
                End If
            Catch
            End Try
        End Set
    End Property

    'pause state
    Public Property Paused() As Boolean
        Get
            Return blnPaused
        End Get
        Set(ByVal value As Boolean)
            blnPaused = value
            Try
                If blnPaused = True Then 'show pause banner
                    objGameMessages(1).Draw(ScreenWinHandle)
                Else 'remove it
                    objGameMessages(1).UnDraw(BackgroundImage, ScreenWinHandle)
                End If
            Catch
            End Try
        End Set
    End Property

    'movement of the UFOs
    Sub MoveUFO()
        Dim Distance As Integer = 0
        Dim CurrentBullet As Integer = 0
        Dim LastUFO As Integer = NumOfUFOs - 1
        Dim CurrentUFO As Integer = 0
        Dim currRnd As Integer = 0
        Dim vel_X As Integer = 0
        Dim vel_Y As Integer = 0

        Randomize()
        '
        For CurrentUFO = 0 To LastUFO
            'crashing, it falls down
            If objUFO(CurrentUFO).Crashing = True Then
                vel_X = objUFO(CurrentUFO).Velocity.X
                ' A crashing UFO drops faster the faster it drifts: with X speed 3 or -3 it falls
                ' 12 pixels per frame while still sliding sideways.
                vel_Y = Math.Abs(vel_X) + 9
                objUFO(CurrentUFO).Velocity.Y = vel_Y
                'Goes wild
            Else
                'left and right 5% chance
                vel_X = objUFO(CurrentUFO).Velocity.X
                ' Rnd gives a Single in [0, 1), so this becomes a whole number from 0 to 100 after
                ' rounding to Integer.
                currRnd = Math.Abs(Rnd() * 100)
                If currRnd < 5 Then '5% chance
                    ' vel_X was read before this flip, so this frame still moves by the old value
                    ' and the reversed Velocity.X takes effect next frame.
                    objUFO(CurrentUFO).Velocity.X = -objUFO(CurrentUFO).Velocity.X
                End If
                'Up or dowm 5% chance
                vel_Y = objUFO(CurrentUFO).Velocity.Y
                currRnd = Math.Abs(Rnd() * 100)
                If currRnd < 5 Then '5% chance
                    ' The new vertical speed scales with the horizontal one: vel_X = 3 gives 0 to
                    ' 7, vel_X = -3 gives only 0 or 1 after rounding, and it points down unless
                    ' the nested 5% check negates it.
                    vel_Y = Math.Abs(Rnd() * (vel_X + 4))
                    currRnd = Math.Abs(Rnd() * 100)
                    If currRnd < 5 Then '5% chance
                        vel_Y = -1 * vel_Y
                    End If
                End If
                ' Stored back so the wall check below can bounce it and the next frame starts from
                ' it.
                objUFO(CurrentUFO).Velocity.Y = vel_Y
                'see if tank is below it, it will try to avoid the bullets
                For CurrentBullet = 0 To BulletsPerTank - 1
                    ' Chebyshev distance from the bullet centre to where the UFO centre will be
                    ' after this move, so the UFO reacts before the bullet reaches it.
                    Distance = Math.Max(Math.Abs((objTank.Bullets(CurrentBullet).Location.X + objTank.Bullets(CurrentBullet).CenterX) - _
                        (objUFO(CurrentUFO).Location.X + vel_X + objUFO(CurrentUFO).CenterX)), _
                        Math.Abs((objTank.Bullets(CurrentBullet).Location.Y + objTank.Bullets(CurrentBullet).CenterY) - _
                        (objUFO(CurrentUFO).Location.Y + vel_Y + objUFO(CurrentUFO).CenterY)))
                    'hit??
                    If objTank.Bullets(CurrentBullet).OffScreen = False And Distance < ((objTank.Bullets(CurrentBullet).IMAGE_SIZE.X - 2) / 2 + objUFO(CurrentUFO).IMAGE_SIZE.X / 2) And Distance < ((objTank.Bullets(CurrentBullet).IMAGE_SIZE.Y - 2) / 2 + objUFO(CurrentUFO).IMAGE_SIZE.Y / 3) Then
                        ' Only the local vel_X is reversed, so the dodge steers this one move and
                        ' Velocity.X keeps its direction.
                        vel_X = -vel_X
                    End If
                    Application.DoEvents()
                Next
            End If
            'Move it
            objUFO(CurrentUFO).Move(objUFO(CurrentUFO).Location.X + vel_X, objUFO(CurrentUFO).Location.Y + vel_Y, ScreenHeight, ScreenWidth, BackgroundImage, ScreenWinHandle)
            'if Not crashing we check for walls
            If objUFO(CurrentUFO).Crashing = False Then
                ' The move has already happened, so reversing the stored speed sends a UFO past
                ' either side wall back inward from the next frame on.
                If objUFO(CurrentUFO).Location.X < 0 Or objUFO(CurrentUFO).Location.X > ScreenWidth - objUFO(CurrentUFO).IMAGE_SIZE.X Then
                    objUFO(CurrentUFO).Velocity.X = -objUFO(CurrentUFO).Velocity.X
                End If
                ' Live UFOs are kept between 0 and (ScreenHeight - UFO height) / 2, the upper
                ' half; e.g. ScreenHeight 480 and a 40 pixel UFO give a lower limit of 220.
                If objUFO(CurrentUFO).Location.Y < 0 Or objUFO(CurrentUFO).Location.Y > (ScreenHeight - objUFO(CurrentUFO).IMAGE_SIZE.Y) / 2 Then
                    objUFO(CurrentUFO).Velocity.Y = -objUFO(CurrentUFO).Velocity.Y
                End If
            Else 'otherwise we check for the ground (parachute whatever)
                ' Reaching the bottom marks it Crashed and leaving a side marks it OffScreen;
                ' CheckCollision respawns the UFO in both cases.
                If objUFO(CurrentUFO).Location.Y >= ScreenHeight - objUFO(CurrentUFO).IMAGE_SIZE.Y Then
                    objUFO(CurrentUFO).Crashed = True
                End If
                If objUFO(CurrentUFO).Location.X < 0 Or objUFO(CurrentUFO).Location.X > ScreenWidth - objUFO(CurrentUFO).IMAGE_SIZE.X Then
                    objUFO(CurrentUFO).OffScreen = True
                End If
            End If
            'should we fire back
            currRnd = Math.Abs(Rnd() * 100)
            ' Crashing UFOs also get this 15% chance per frame; UFOShoot only fires if one of the
            ' UFO's bullet slots is free.
            If currRnd < 15 Then UFOShoot(CurrentUFO)
            Application.DoEvents()
        Next
    End Sub

    'movement of the tank (just left or right)
    Sub MoveTank()
        Dim Vel_X As Integer = objTank.Velocity.X
        ' Uses the Velocity.X left by the previous Render's MoveBullets, which scales it with the
        ' count of bullets in flight.
        objTank.Move(objTank.Location.X + Vel_X, objTank.Location.Y, ScreenHeight, ScreenWidth, BackgroundImage, ScreenWinHandle)
    End Sub

    'firing of the tank
    Sub TankShoot()
        Dim cntr As Integer = 0
        For cntr = 0 To BulletsPerTank - 1 'find first off-screen bullet
            If objTank.Bullets(cntr).OffScreen = True Then
                ' Centres the bullet over the tank and just above its top; e.g. a 40 pixel tank
                ' and an 8 pixel bullet put it 16 pixels right of the tank's left edge.
                objTank.Bullets(cntr).Location.X = objTank.Location.X + ((objTank.IMAGE_SIZE.X - objTank.Bullets(cntr).IMAGE_SIZE.X) / 2)
                objTank.Bullets(cntr).Location.Y = objTank.Location.Y - objTank.Bullets(cntr).IMAGE_SIZE.Y
                objTank.Bullets(cntr).OffScreen = False 'put it on screen
                ' MoveBullets adds Velocity.Y to Location.Y, so a negative value moves the bullet
                ' up the screen.
                objTank.Bullets(cntr).Velocity.Y = -5
                objTank.Bullets(cntr).Draw(ScreenWinHandle)
                objTank.Bullets(cntr).MMPlay()
                Application.DoEvents()
                ' Exit For launches at most one bullet per call; when every slot is on screen the
                ' call does nothing.
                Exit For
            End If
        Next
    End Sub

    'firing of the UFO's
    Sub UFOShoot(ByVal Num As Integer)
        Dim cntr As Integer = 0
        For cntr = 0 To BulletsPerUFO - 1  'find first off-screen bullet
            If objUFO(Num).Bullets(cntr).OffScreen = True Then
                objUFO(Num).Bullets(cntr).Location.X = objUFO(Num).Location.X + ((objUFO(Num).IMAGE_SIZE.X - objUFO(Num).Bullets(cntr).IMAGE_SIZE.X) / 2)
                ' The + 12 inside the halved term starts the bullet 6 pixels below the UFO's exact
                ' vertical centre; e.g. a 30 pixel UFO and 8 pixel bullet give 17 rather than 11.
                objUFO(Num).Bullets(cntr).Location.Y = objUFO(Num).Location.Y + ((objUFO(Num).IMAGE_SIZE.Y + 12 - objUFO(Num).Bullets(cntr).IMAGE_SIZE.Y) / 2)
                objUFO(Num).Bullets(cntr).OffScreen = False 'put it on screen
                ' Positive Y moves the bullet down toward the tank.
                objUFO(Num).Bullets(cntr).Velocity.Y = 5
                objUFO(Num).Bullets(cntr).Draw(ScreenWinHandle)
                objUFO(Num).Bullets(cntr).MMPlay()
                Application.DoEvents()
                Exit For
            End If
        Next
    End Sub

    'creates UFOs
    Private Sub CreateUFO()
        Dim cntr As Integer = 0
        ' ReDim without Preserve drops the previous UFOs and their bullets.
        ReDim objUFO(NumOfUFOs - 1)
        For cntr = 0 To NumOfUFOs - 1
            objUFO(cntr) = Nothing
            ' Even indices keep the constructor's position and head right; odd ones are moved to
            ' the right edge and head left.
            Select Case cntr
                Case 0
                    objUFO(cntr) = New clsUFO(0, 25)
                    objUFO(cntr).Velocity.X = 3 'ufo starts moving right
                Case 1
                    objUFO(cntr) = New clsUFO(0, 50)
                    objUFO(cntr).Location.X = ScreenWidth - objUFO(cntr).IMAGE_SIZE.X
                    objUFO(cntr).Velocity.X = -3 ' starts moving left
                Case 2
                    objUFO(cntr) = New clsUFO(0, 75)
                    objUFO(cntr).Velocity.X = 3 'ufo starts moving right
                Case 3
                    objUFO(cntr) = New clsUFO(0, 100)
                    objUFO(cntr).Location.X = ScreenWidth - objUFO(cntr).IMAGE_SIZE.X
                    objUFO(cntr).Velocity.X = -3 ' starts moving left
                Case 4
                    objUFO(cntr) = New clsUFO(0, 125)
                    objUFO(cntr).Velocity.X = 3 ' starts moving right
                Case 5
                    objUFO(cntr) = New clsUFO(0, 150)
                    objUFO(cntr).Location.X = ScreenWidth - objUFO(cntr).IMAGE_SIZE.X
                    objUFO(cntr).Velocity.X = -3 ' starts moving left
            End Select
            ' The Select only fills indices 0 to 5, so NumOfUFOs must not exceed 6 for this line
            ' to find a UFO.
            objUFO(cntr).Index = cntr
            objUFO(cntr).CreateBullets(BulletsPerUFO)
            Application.DoEvents()
        Next
    End Sub

    'creates tank
    Private Sub CreateTank()
        objTank = Nothing
        objTank = New clsTank(0, 0)
        ' Integer assignment rounds the half: a 641 pixel screen and 40 pixel tank give 300.5,
        ' stored as 300; CheckCollision uses the same formulas to reset the tank.
        objTank.Location.X = (ScreenWidth - objTank.IMAGE_SIZE.X) / 2
        objTank.Location.Y = ScreenHeight - objTank.IMAGE_SIZE.Y - 2
        objTank.CreateBullets(BulletsPerTank)
    End Sub

    'creates game messages
    Private Sub CreateGameMessages()
        Dim cntr As Integer = 0
        For cntr = 0 To NumOfMessages - 1
            objGameMessages(cntr) = Nothing
            Select Case cntr
                Case 0
                    objGameMessages(cntr) = New clsGameMessages(0, 0, clsGameMessages.enMessageType.GameOver)
                    objGameMessages(cntr).Location.X = (ScreenWidth - objGameMessages(cntr).IMAGE_SIZE.X) / 2
                    objGameMessages(cntr).Location.Y = (ScreenHeight - objGameMessages(cntr).IMAGE_SIZE.Y) / 2
                Case 1
                    objGameMessages(cntr) = New clsGameMessages(0, 0, clsGameMessages.enMessageType.Paused)
                    objGameMessages(cntr).Location.X = (ScreenWidth - objGameMessages(cntr).IMAGE_SIZE.X) / 2
                    objGameMessages(cntr).Location.Y = (ScreenHeight - objGameMessages(cntr).IMAGE_SIZE.Y) / 2
                Case 2
                    objGameMessages(cntr) = New clsGameMessages(0, 0, clsGameMessages.enMessageType.TankWins)
                    objGameMessages(cntr).Location.X = (ScreenWidth - objGameMessages(cntr).IMAGE_SIZE.X) / 2
                    ' Winner banners take a quarter of the leftover height where slots 0 and 1
                    ' take half.
                    objGameMessages(cntr).Location.Y = (ScreenHeight - objGameMessages(cntr).IMAGE_SIZE.Y) / 4
                Case 3
                    objGameMessages(cntr) = New clsGameMessages(0, 0, clsGameMessages.enMessageType.UFOWins)
                    objGameMessages(cntr).Location.X = (ScreenWidth - objGameMessages(cntr).IMAGE_SIZE.X) / 2
                    objGameMessages(cntr).Location.Y = (ScreenHeight - objGameMessages(cntr).IMAGE_SIZE.Y) / 4
            End Select
        Next
    End Sub

    'handles bullet movement and checks for collision
    Sub MoveBullets()
        Dim cntr1, cntr2, Distance, BulletVel_Y, currEnemies, vel_Y, currentBullet As Integer
        currEnemies = 0
        vel_Y = 0
        ' Speeds are cut back to magnitude 3, keeping direction, because the end of this method
        ' adds currEnemies to them; without this the boost would pile up every frame. A stopped
        ' tank stays at 0.
        If objTank.Velocity.X <> 0 Then
            If objTank.Velocity.X < 0 Then objTank.Velocity.X = -3 Else objTank.Velocity.X = 3
        End If

        'reset the speed of each moving UFO
        For cntr1 = 0 To NumOfUFOs - 1
            If objUFO(cntr1).Velocity.X <> 0 Then
                If objUFO(cntr1).Velocity.X < 0 Then objUFO(cntr1).Velocity.X = -3 Else objUFO(cntr1).Velocity.X = 3
            End If
            Application.DoEvents()
        Next

        'check each tank bullet against UFOs and UFO bullets
        For currentBullet = 0 To BulletsPerTank - 1
            If Not (objTank.Bullets(currentBullet).OffScreen) Then 'only process bullets on screen
                BulletVel_Y = objTank.Bullets(currentBullet).Velocity.Y
                ' The bullet is moved first, so the hit tests below use its new position.
                objTank.Bullets(currentBullet).Move(objTank.Bullets(currentBullet).Location.X, objTank.Bullets(currentBullet).Location.Y + BulletVel_Y, ScreenHeight, ScreenWidth, BackgroundImage, ScreenWinHandle)
                For cntr1 = 0 To NumOfUFOs - 1 ' for each UFO on screen
                    'get distance
                    Distance = Math.Max(Math.Abs((objTank.Bullets(currentBullet).Location.X + objTank.Bullets(currentBullet).CenterX) - (objUFO(cntr1).Location.X + objUFO(cntr1).CenterX)), Math.Abs((objTank.Bullets(currentBullet).Location.Y + objTank.Bullets(currentBullet).CenterY) - (objUFO(cntr1).Location.Y + objUFO(cntr1).CenterY)))
                    'see if ufo got hit
                    If Distance < ((objTank.Bullets(currentBullet).IMAGE_SIZE.X - 2) / 2 + objUFO(cntr1).IMAGE_SIZE.X / 2) And Distance < ((objTank.Bullets(currentBullet).IMAGE_SIZE.Y - 2) / 2 + objUFO(cntr1).IMAGE_SIZE.Y / 3) Then
                        ' A hit needs the centre distance under (bullet width - 2)/2 + UFO width/2
                        ' and under (bullet height - 2)/2 + UFO height/3; an 8x8 bullet and a
                        ' 40x30 UFO need under 23 and under 13.
                        objUFO(cntr1).IsHit = True
                        objTank.Bullets(currentBullet).OffScreen = True 'remove bullet from screen
                        objTank.Bullets(currentBullet).UnDraw(BackgroundImage, ScreenWinHandle)
                    Else
                        ' Counts each on-screen tank bullet and UFO pair that missed, plus each
                        ' on-screen UFO bullet that misses the tank below; the total sets the
                        ' speed-up at the end.
                        currEnemies += 1 'if not, increment active enemies
                    End If
                    'check bullet vs bullet
                    For cntr2 = 0 To BulletsPerUFO - 1 ' for each ufo bullets
                        Distance = Math.Max(Math.Abs((objTank.Bullets(currentBullet).Location.X + objTank.Bullets(currentBullet).CenterX) - (objUFO(cntr1).Bullets(cntr2).Location.X + objUFO(cntr1).Bullets(cntr2).CenterX)), Math.Abs((objTank.Bullets(currentBullet).Location.Y + objTank.Bullets(currentBullet).CenterY) - (objUFO(cntr1).Bullets(cntr2).Location.Y + objUFO(cntr1).Bullets(cntr2).CenterY)))
                        If objUFO(cntr1).Bullets(cntr2).OffScreen = False And Distance < ((objTank.Bullets(currentBullet).IMAGE_SIZE.X - 2) / 2 + (objUFO(cntr1).Bullets(cntr2).IMAGE_SIZE.X - 2) / 2) And Distance < ((objTank.Bullets(currentBullet).IMAGE_SIZE.Y - 2) / 2 + (objUFO(cntr1).Bullets(cntr2).IMAGE_SIZE.Y - 2) / 2) Then
                            objTank.Bullets(currentBullet).OffScreen = True 'remove bullet from screen
                            objTank.Bullets(currentBullet).UnDraw(BackgroundImage, ScreenWinHandle)
                            objUFO(cntr1).Bullets(cntr2).OffScreen = True 'remove bullet from screen
                            objUFO(cntr1).Bullets(cntr2).UnDraw(BackgroundImage, ScreenWinHandle)
                        End If
                        Application.DoEvents()
                    Next cntr2
                    ' IsHit stays True until CheckCollision respawns the UFO, so the Crashing test
                    ' lets each downed UFO score only once.
                    If CBool(objUFO(cntr1).IsHit And (objUFO(cntr1).Crashing = False)) Then
                        objTank.Score += 1
                        objUFO(cntr1).Crashing = True
                    End If
                    Application.DoEvents()
                Next cntr1
            End If
        Next currentBullet

        'Check UFOs bullets and crash vs tank
        For cntr1 = 0 To NumOfUFOs - 1 ' for each UFO 
            'get distance vs tank
            Distance = Math.Max(Math.Abs((objUFO(cntr1).Location.X + objUFO(cntr1).CenterX) - (objTank.Location.X + objTank.CenterX)), Math.Abs((objUFO(cntr1).Location.Y + objUFO(cntr1).CenterY) - (objTank.Location.Y + objTank.CenterY)))
            ' A UFO body touching the tank hits the tank and is set Crashed directly, so it
            ' respawns without a falling phase and the tank scores nothing.
            If Distance < ((objUFO(cntr1).IMAGE_SIZE.X - 2) / 2 + objTank.IMAGE_SIZE.X / 2) And Distance < ((objUFO(cntr1).IMAGE_SIZE.Y - 2) / 2 + objTank.IMAGE_SIZE.Y / 2) Then
                objTank.IsHit = True
                objUFO(cntr1).Crashed = True
            End If
            ' currentBullet is reused here to walk this UFO's bullet slots.
            For currentBullet = 0 To BulletsPerUFO - 1 'For each bullet
                If Not (objUFO(cntr1).Bullets(currentBullet).OffScreen) Then 'only process bullets on screen
                    BulletVel_Y = objUFO(cntr1).Bullets(currentBullet).Velocity.Y
                    objUFO(cntr1).Bullets(currentBullet).Move(objUFO(cntr1).Bullets(currentBullet).Location.X, objUFO(cntr1).Bullets(currentBullet).Location.Y + BulletVel_Y, ScreenHeight, ScreenWidth, BackgroundImage, ScreenWinHandle)
                    Distance = Math.Max(Math.Abs((objUFO(cntr1).Bullets(currentBullet).Location.X + objUFO(cntr1).Bullets(currentBullet).CenterX) - (objTank.Location.X + objTank.CenterX)), Math.Abs((objUFO(cntr1).Bullets(currentBullet).Location.Y + objUFO(cntr1).Bullets(currentBullet).CenterY) - (objTank.Location.Y + objTank.CenterY)))
                    If Distance < ((objUFO(cntr1).Bullets(currentBullet).IMAGE_SIZE.X - 2) / 2 + objTank.IMAGE_SIZE.X / 2) And Distance < ((objUFO(cntr1).Bullets(currentBullet).IMAGE_SIZE.Y - 2) / 2 + objTank.IMAGE_SIZE.Y / 2) Then
                        objTank.IsHit = True
                        objUFO(cntr1).Bullets(currentBullet).OffScreen = True 'remove bullet from screen
                        objUFO(cntr1).Bullets(currentBullet).UnDraw(BackgroundImage, ScreenWinHandle)
                    Else
                        currEnemies += 1 'if not, increment active enemies
                    End If
                End If
                Application.DoEvents()
            Next currentBullet
        Next cntr1
        'limit currEnemies by the number of UFOs
        Select Case NumOfUFOs
            ' Each case caps the count at four per UFO.
            Case 1 'only one UFO
                If currEnemies > 4 Then currEnemies = 4
            Case 2 'two UFOs
                If currEnemies > 8 Then currEnemies = 8
            Case 3 'three UFOs
                If currEnemies > 12 Then currEnemies = 12
            Case 4 'four UFOs
                If currEnemies > 16 Then currEnemies = 16
            Case 5 'five UFOs
                If currEnemies > 20 Then currEnemies = 20
            Case 6 'six UFOs
                If currEnemies > 24 Then currEnemies = 24
        End Select
        'adjust velocity of objects
        vel_Y = currEnemies + 4
        ' E.g. one UFO, two tank bullets and one UFO bullet on screen, none hitting: currEnemies =
        ' 3, so the tank and live UFOs move 6 pixels sideways per frame and ChangeBulletVelocity
        ' receives 7.
        If objTank.Velocity.X < 0 Then
            objTank.Velocity.X -= currEnemies
        ElseIf objTank.Velocity.X > 0 Then
            objTank.Velocity.X += currEnemies
        End If
        objTank.ChangeBulletVelocity(vel_Y)
        For cntr1 = 0 To NumOfUFOs - 1
            ' Crashing UFOs keep the base speed of 3, so MoveUFO drops them at 3 + 9 = 12 pixels
            ' per frame.
            If objUFO(cntr1).Crashing = False Then
                If objUFO(cntr1).Velocity.X < 0 Then
                    objUFO(cntr1).Velocity.X -= currEnemies
                Else
                    ' A UFO with Velocity.X = 0 also lands here and starts moving right, whereas
                    ' the tank stays still at 0.
                    objUFO(cntr1).Velocity.X += currEnemies
                End If
            End If
            objUFO(cntr1).ChangeBulletVelocity(vel_Y)
            Application.DoEvents()
        Next cntr1
    End Sub


    'Checks for UFOs Crashed Vs Tank
    Public Sub CheckCollision()
        Dim cntr, currRnd As Integer
        For cntr = 0 To NumOfUFOs - 1
            If objUFO(cntr).OffScreen Or (objUFO(cntr).Crashed = True) Then
                objUFO(cntr).UnDraw(BackgroundImage, ScreenWinHandle)
                Randomize()
                currRnd = CInt(Rnd() * 100)
                ' CInt rounds Rnd * 100 to 0 to 100; values 0 to 50, just over half the draws,
                ' restart the UFO at the left edge heading right, the rest at the right edge
                ' heading left.
                If currRnd < 51 Then
                    objUFO(cntr).Location.X = 0
                    objUFO(cntr).Velocity.X = 3
                Else
                    objUFO(cntr).Location.X = ScreenWidth - objUFO(cntr).IMAGE_SIZE.X
                    objUFO(cntr).Velocity.X = -3
                End If
                ' The new row is a random whole number from 0 to 232.
                currRnd = CInt(Rnd() * 232)
                objUFO(cntr).Location.Y = currRnd
                ' All four flags are cleared so the respawned UFO is live and can be shot for a
                ' point again.
                objUFO(cntr).IsHit = False
                objUFO(cntr).Crashing = False
                objUFO(cntr).Crashed = False
                objUFO(cntr).OffScreen = False
            End If
            Application.DoEvents()
        Next
        'Was the Tank hit?
        If objTank.IsHit = True Then
            ' The UFO side's points are kept on objUFO(0) whichever UFO or bullet hit the tank, so
            ' at least one UFO must exist.
            objUFO(0).Score += 1
            objTank.UnDraw(BackgroundImage, ScreenWinHandle)
            objTank.Location.X = (ScreenWidth - objTank.IMAGE_SIZE.X) / 2
            objTank.Location.Y = ScreenHeight - objTank.IMAGE_SIZE.Y - 2
            objTank.Velocity.X = 0
            objTank.IsHit = False
        End If
    End Sub

    'sets everythign so it can be drawn and run
    Public Sub CreateGameField(ByVal WinHandle As IntPtr)
        ScreenWinHandle = WinHandle
        ' GameOver and Paused are set before CreateGameMessages runs, so objGameMessages(1) may
        ' still be Nothing here. The setters' empty Catch blocks keep that from stopping this
        ' method. The engine lives across games, so Enter must confirm each game over anew.
        GameOverConfirmed = False
        GameOver = False
        Paused = False
        CreateUFO()
        CreateTank()
        CreateGameMessages()
        ' Redraw reads the tank, UFOs and bullet slots, so it must come after the three Create
        ' calls.
        Redraw()
    End Sub

    'redraw screen (needed when a message is over the control
    Public Sub Redraw()
        Dim cntr1 As Integer = 0
        Dim cntr2 As Integer = 0
        ' Game over banners are painted first and the pause banner last, after every sprite.
        If blnGameOver = True Then
            objGameMessages(0).Draw(ScreenWinHandle) 'draw game over banner
            If TankWins = True Then ' draw tank wins or UFOs win?
                objGameMessages(2).Draw(ScreenWinHandle)
            Else
                objGameMessages(3).Draw(ScreenWinHandle)
            End If
        End If
        objTank.Draw(ScreenWinHandle)
        'draw bullets
        For cntr1 = 0 To BulletsPerTank - 1
            If objTank.Bullets(cntr1).OffScreen = False Then objTank.Bullets(cntr1).Draw(ScreenWinHandle)
            Application.DoEvents()
        Next cntr1
        For cntr2 = 0 To NumOfUFOs - 1
            objUFO(cntr2).Draw(ScreenWinHandle)
            For cntr1 = 0 To BulletsPerUFO - 1
                'draw bullets
                If objUFO(cntr2).Bullets(cntr1).OffScreen = False Then objUFO(cntr2).Bullets(cntr1).Draw(ScreenWinHandle)
                Application.DoEvents()
            Next cntr1
        Next
        If blnPaused = True Then objGameMessages(1).Draw(ScreenWinHandle) 'draw pause banner
    End Sub

    'draws everything
    Public Sub Render()
        ' MoveTank uses the previous frame's speed, MoveBullets then rescales every speed, MoveUFO
        ' moves with the new ones, and CheckCollision respawns whatever MoveBullets or MoveUFO
        ' marked Crashed or OffScreen in this same frame.
        MoveTank()
        MoveBullets()
        MoveUFO()
        CheckCollision()
        ' Forces a full garbage collection on every frame.
        GC.Collect()
    End Sub


End Class
