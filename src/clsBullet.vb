''' <summary>
''' A bullet sprite loads the tank or UFO bullet image and firing sound for its type, and Move
''' redraws it at each new position. Move first erases the old spot from the background. It marks
''' the bullet OffScreen once any edge leaves the screen, and draws it only while that flag is
''' clear. MMPlay restarts the firing clip through the inherited MCI calls, under whatever SoundName
''' alias the owner assigned.
''' </summary>
Public Class clsBullet
    Inherits clsSprite

    '------------------------------------------------------------------------------
    '  CLASS NAME    :  clsBullet
    '------------------------------------------------------------------------------
    '  DESCRIPTION   :  This is the Bullet class.
    '------------------------------------------------------------------------------
    Private bmpBullet As Bitmap
    Public IsHit As Boolean = False
    ''' <summary>
    ''' Move sets this but never clears it, and CreateBullets starts each bullet with it set.
    ''' </summary>
    Public OffScreen As Boolean = False
    Private bytBulletType As Byte = 0
    Private strSoundFile As String = ""

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal BulletType As enBulletType)

        Dim pt As New Point
        pt.X = 11
        pt.Y = 22

        MyBase.ImagePath = "Images"
        MyBase.ImageSize = pt

        Me.bytBulletType = BulletType

        ' Empty (0) and any other value fall to Case Else, which exits before Location is set and
        ' leaves bmpBullet Nothing.
        Select Case bytBulletType
            Case clsBullet.enBulletType.UFO
                bmpBullet = MyBase.Load(Application.StartupPath & "\" & IMAGE_PATH & "\ufobullet.bmp")
                FileName = Application.StartupPath & "\Sounds\ufobomb.wav"

            Case clsBullet.enBulletType.Tank
                bmpBullet = MyBase.Load(Application.StartupPath & "\" & IMAGE_PATH & "\tankbullet.bmp")
                FileName = Application.StartupPath & "\Sounds\tankmissile.wav"

            Case Else
                MessageBox.Show("Error loading correct Bullet Type", "ERROR: TANK vs UFO", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
        End Select


        MyBase.Location.X = x
        MyBase.Location.Y = y
        MyBase.Velocity.Y = 0

    End Sub


    Public Enum enBulletType
        Empty = 0
        UFO = 1
        Tank = 2
    End Enum


    Public Sub Move(ByVal x As Integer, ByVal y As Integer, ByVal ScreenHeight As Integer, ByVal ScreenWidth As Integer, ByVal BackgroundImage As Image, ByVal WinHandle As IntPtr)

        UnDraw(BackgroundImage, WinHandle)

        ' The test uses the 11 by 22 image: on a 480-high screen, y = 459 gives 481 > 480, so the
        ' bullet is flagged.
        If x < 0 Or x + IMAGE_SIZE.X > ScreenWidth Or y < 0 Or y + IMAGE_SIZE.Y > ScreenHeight Then
            OffScreen = True
        End If

        MyBase.Location.X = x
        MyBase.Location.Y = y

        If OffScreen = False Then
            Draw(WinHandle)
        End If

    End Sub

    Public Overloads Sub Draw(ByVal WinHandle As IntPtr)
        MyBase.Draw(bmpBullet, WinHandle)
    End Sub

    Public Overloads Sub MMPlay()

        ' Closing and reopening the alias restarts the clip from its beginning, and setaudio needs
        ' the alias open, so the volume follows MMOpen.
        MMClose()
        MyBase.Volume = 800

        MyBase.MMOpen()
        MyBase.MMPlay(Nothing)

    End Sub

End Class
