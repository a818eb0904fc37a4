''' <summary>
''' The player tank is a 50 by 50 sprite that Move slides sideways within the screen, and it owns
''' the tank's bullet pool. Setting IsHit to True plays the explosion clip through the inherited MCI
''' alias "tankexplode". CreateBullets must run before ChangeBulletVelocity, because that method
''' walks the Bullets array.
''' </summary>
Public Class clsTank
    Inherits clsSprite

    '------------------------------------------------------------------------------
    '  CLASS NAME    :  clsTank
    '------------------------------------------------------------------------------
    '  DESCRIPTION   :  This is the Tank class.
    '------------------------------------------------------------------------------
    Private bmpTank As Bitmap
    Private blnIsHit As Boolean = False
    Public Score As Integer = 0
    Public Bullets() As clsBullet

    Public Property IsHit() As Boolean
        Get
            Return blnIsHit
        End Get
        Set(ByVal Hit As Boolean)
            blnIsHit = Hit
            ' Change the Tank sounds when the Tank is hit.
            If Hit = True Then
                ' Stopping and closing before reopening restarts the explosion from its beginning,
                ' even when it is still playing.
                MyBase.MMStop()
                MyBase.MMClose()
                MyBase.MMOpen()
                MyBase.Volume = 1000
                MyBase.MMPlay(Nothing)
            End If
        End Set
    End Property

    Public Sub New(ByVal x As Integer, ByVal y As Integer)

        Dim pt As New Point
        pt.X = 50
        pt.Y = 50
        MyBase.IMAGE_PATH = "Images"
        MyBase.ImageSize = pt
        MyBase.SOUND_PATH = "Sounds"
        bmpTank = MyBase.Load(Application.StartupPath & "\" & IMAGE_PATH & "\tank.bmp")
        MyBase.FileName = Application.StartupPath & "\" & SOUND_PATH & "\tankexplode.wav"
        MyBase.SoundName = "tankexplode"
        MyBase.Location.X = x
        MyBase.Location.Y = y
        MyBase.Velocity.X = 0

    End Sub

    Public Sub Move(ByVal x As Integer, ByVal y As Integer, ByVal ScreenHeight As Integer, ByVal ScreenWidth As Integer, ByVal BackgroundImage As Image, ByVal WinHandle As IntPtr)

        UnDraw(BackgroundImage, WinHandle)

        ' The clamp works on x alone, so y is taken as given. Negative x becomes 0.
        If x <= 0 Then
            x = 0
        End If

        ' A 5-pixel margin is kept on the right: with ScreenWidth 640, any x of 585 or more is set
        ' to 640 - 55 = 585.
        If (x + IMAGE_SIZE.X + 5) >= ScreenWidth Then
            x = ScreenWidth - (IMAGE_SIZE.X + 5)
        End If

        MyBase.Location.X = x
        MyBase.Location.Y = y
        Draw(WinHandle)

    End Sub


    Public Sub CreateBullets(ByVal NumOfBullets As Integer)

        ReDim Bullets(NumOfBullets - 1)

        Dim i As Integer
        For i = 0 To (NumOfBullets - 1)
            Bullets(i) = Nothing
            Bullets(i) = New clsBullet(0, 0, clsBullet.enBulletType.Tank)
            ' Each bullet gets its own alias, such as tankbullet0 and tankbullet1, so their clips
            ' are opened and closed separately.
            Bullets(i).SoundName = "tankbullet" & Trim(CStr(i))
            Bullets(i).OffScreen = True
            ' Pending window messages are handled while each bullet loads its bitmap, which keeps
            ' the form responsive.
            Application.DoEvents()
        Next i

    End Sub


    Public Sub ChangeBulletVelocity(ByVal Velocity As Integer)

        ' The value is stored negated, so 5 becomes -5, unlike the UFO version, which stores it as
        ' given.
        Velocity = -Velocity
        Dim i As Integer
        For i = 0 To UBound(Bullets)
            Bullets(i).Velocity.Y = Velocity
            Application.DoEvents()
        Next i

    End Sub


    Public Overloads Sub Draw(ByVal WinHandle As IntPtr)
        MyBase.Draw(bmpTank, WinHandle)
    End Sub


End Class
