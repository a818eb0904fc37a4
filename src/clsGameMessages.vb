''' <summary>
''' A fixed 320 by 58 banner sprite picks one of four message bitmaps from its type when constructed
''' and draws it at the given position. The caller places it, and Draw paints it through the base
''' sprite drawing code.
''' </summary>
Public Class clsGameMessages
    Inherits clsSprite

    '------------------------------------------------------------------------------
    '  CLASS NAME    :  clsGameMessages
    '------------------------------------------------------------------------------
    '  DESCRIPTION   :  This class is used to draw messages in the screen and hides
    '                   them when they are not needed. (IE: GAME OVER, TANK WINS) 
    '------------------------------------------------------------------------------
    Private bmpMessage As Bitmap
    Private bytMessageType As Byte = 0

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal MessageType As enMessageType)

        Dim pt As New Point
        pt.X = 320
        pt.Y = 58

        MyBase.ImagePath = "Images"
        MyBase.ImageSize = pt

        ' There is no Case Else, so Empty leaves bmpMessage Nothing, and the later draw fails
        ' inside the base Catch and paints nothing.
        Select Case MessageType
            Case clsGameMessages.enMessageType.GameOver
                bmpMessage = MyBase.Load(Application.StartupPath & "\" & IMAGE_PATH & "\gameover.bmp")
            Case clsGameMessages.enMessageType.Paused
                bmpMessage = MyBase.Load(Application.StartupPath & "\" & IMAGE_PATH & "\paused.bmp")
            Case clsGameMessages.enMessageType.TankWins
                bmpMessage = MyBase.Load(Application.StartupPath & "\" & IMAGE_PATH & "\tankwin.bmp")
            Case clsGameMessages.enMessageType.UFOWins
                bmpMessage = MyBase.Load(Application.StartupPath & "\" & IMAGE_PATH & "\ufowin.bmp")
        End Select

        ' The size setter above makes CenterX 160 and CenterY 29, which callers can use to centre
        ' the banner.
        MyBase.Location.X = x
        MyBase.Location.Y = y

    End Sub

    Public Enum enMessageType
        Empty = 0
        GameOver = 1
        Paused = 2
        TankWins = 3
        UFOWins = 4
    End Enum

    ''' <summary>
    ''' This hides the base one-argument Draw, so the message bitmap is drawn in place of BmpSource.
    ''' </summary>
    Public Overloads Sub Draw(ByVal WinHandle As IntPtr)
        MyBase.Draw(bmpMessage, WinHandle)
    End Sub

End Class
