''' <summary>
''' A UFO is a 50 by 50 sprite with a normal and a crashing bitmap. The Crashing setter chooses
''' which bitmap Draw uses. Setting Crashed to True restarts the crash clip through the inherited
''' MCI alias. Move erases, repositions and redraws it, and flags OffScreen when it passes an edge,
''' but still draws it there. Like the tank, it owns a bullet pool whose aliases include Index, so
''' Index should be set before CreateBullets.
''' </summary>
Public Class clsUFO
    Inherits clsSprite

    '------------------------------------------------------------------------------
    '  CLASS NAME    :  clsUFO
    '------------------------------------------------------------------------------
    '  DESCRIPTION   :  This is the UFO class.
    '------------------------------------------------------------------------------
    Private bmpUFO As Bitmap
    Private bmpNormal As Bitmap
    Private bmpCrashing As Bitmap
    Public IsHit As Boolean = False
    Public OffScreen As Boolean = False
    Public blnCrashed As Boolean = False
    Public blnCrashing As Boolean = False
    Public Index As Integer = 0
    Public Score As Integer = 0
    Public Bullets() As clsBullet

    ''' <summary>
    ''' The value is converted to Boolean on assignment, and only the next Draw shows the swapped
    ''' bitmap.
    ''' </summary>
    Public Property Crashing() As Object
        Get
            Return blnCrashing
        End Get
        Set(ByVal Crash As Object)
            blnCrashing = Crash
            If blnCrashing Then
                bmpUFO = bmpCrashing
            Else
                bmpUFO = bmpNormal
            End If
        End Set
    End Property


    Public Property Crashed() As Object
        Get
            Return blnCrashed
        End Get
        Set(ByVal Crash As Object)
            blnCrashed = Crash
            ' Stopping, closing and reopening restart the crash clip. The volume is set after
            ' MMOpen because setaudio needs the open alias.
            If Crash Then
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
        bmpNormal = MyBase.Load(Application.StartupPath & "\" & IMAGE_PATH & "\ufo.bmp")
        bmpCrashing = MyBase.Load(Application.StartupPath & "\" & IMAGE_PATH & "\ufocrashing.bmp")
        bmpUFO = bmpNormal
        MyBase.FileName = Application.StartupPath & "\" & SOUND_PATH & "\ufocrash.wav"
        ' Index is still 0 during construction, so this alias is ufo0crash.
        MyBase.SoundName = "ufo" & Trim(CStr(Index)) & "crash"
        MyBase.Location.X = x
        MyBase.Location.Y = y
        MyBase.Velocity.X = 3
        MyBase.Velocity.Y = 0

    End Sub

    Public Sub Move(ByVal x As Integer, ByVal y As Integer, ByVal ScreenHeight As Integer, ByVal ScreenWidth As Integer, ByVal BackgroundImage As Image, ByVal WinHandle As IntPtr)

        UnDraw(BackgroundImage, WinHandle)

        ' OffScreen is only ever set here, never cleared.
        If x < 0 Or x + IMAGE_SIZE.X > ScreenWidth Or y < 0 Or y + IMAGE_SIZE.Y > ScreenHeight Then
            OffScreen = True
        End If

        MyBase.Location.X = x
        MyBase.Location.Y = y
        ' Unlike the bullet, this draws whether or not OffScreen was just set.
        Draw(WinHandle)

    End Sub

    Public Sub CreateBullets(ByVal NumOfBullets As Integer)

        ReDim Bullets(NumOfBullets - 1)
        Dim i As Integer
        For i = 0 To (NumOfBullets - 1)
            Bullets(i) = Nothing
            Bullets(i) = New clsBullet(0, 0, clsBullet.enBulletType.UFO)
            ' With Index 2 and i = 1, the alias is ufo2bullet1, which keeps bullets from different
            ' UFOs from sharing an MCI device.
            Bullets(i).SoundName = "ufo" & Trim(CStr(Index)) & "bullet" & Trim(CStr(i))
            Bullets(i).OffScreen = True
            Application.DoEvents()

        Next i

    End Sub

    Public Sub ChangeBulletVelocity(ByVal Velocity As Integer)
        Dim i As Integer
        For i = 0 To UBound(Bullets)
            ' The value is stored as given, unlike the tank version, which negates it.
            Bullets(i).Velocity.Y = Velocity
            Application.DoEvents()
        Next i

    End Sub

    Public Overloads Sub Draw(ByVal WinHandle As IntPtr)
        MyBase.Draw(bmpUFO, WinHandle)
    End Sub

End Class
