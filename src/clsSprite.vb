''' <summary>
''' A base sprite that loads bitmaps with a keyed transparent colour and tracks position, size and
''' centre. It paints onto a window through a Graphics taken from its handle. Subclasses set
''' ImageSize and ImagePath, load their own bitmaps with Load, and call UnDraw before moving so the
''' old spot is restored from the background. Because it inherits the sound class, every sprite also
''' owns an MCI alias for its sounds. Drawing errors are swallowed, so a missing bitmap simply draws
''' nothing.
''' </summary>
Public Class clsSprite
    Inherits clsSound

    '------------------------------------------------------------------------------
    '  CLASS NAME    :  clsSprite
    '------------------------------------------------------------------------------
    '  DESCRIPTION   :  This class is used as a template for all the drawing
    '                   elements in the Game.
    '------------------------------------------------------------------------------


    Public IMAGE_PATH As String
    Public IMAGE_SIZE As Point
    Public SOUND_PATH As String
    Public CenterX As Integer
    Public CenterY As Integer
    Protected BmpSource As System.Drawing.Bitmap
    Public Location As Point
    Public Velocity As Point

    Public Property ImageSize() As Point
        Get
            Return IMAGE_SIZE
        End Get
        Set(ByVal pt As Point)
            IMAGE_SIZE = pt

            ' Assigning a Double to an Integer rounds to even, so 11 / 2 = 5.5 gives 6 and 50 / 2
            ' gives 25.
            CenterX = IMAGE_SIZE.X / 2
            CenterY = IMAGE_SIZE.Y / 2

        End Set
    End Property


    Public WriteOnly Property ImagePath() As String
        Set(ByVal strPath As String)
            IMAGE_PATH = strPath
        End Set
    End Property

    Public Sub New()

    End Sub

    Public Sub New(ByVal strImageName As String)
        BmpSource = Load(strImageName)
    End Sub

    Public Function Load(ByVal strImageName As String) As Bitmap

        Dim bmp As Bitmap
        Dim c As Color
        Try
            ' Backslashes become the platform separator, so the backslash-joined paths built by
            ' subclasses still resolve.
            bmp = DirectCast(System.Drawing.Bitmap.FromFile(strImageName.Replace("\"c, IO.Path.DirectorySeparatorChar)), System.Drawing.Bitmap)
            ' The top-left pixel's colour becomes transparent across the whole bitmap, so every
            ' image needs its background colour in that corner.
            c = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(c)
        Catch
            MessageBox.Show("An image file was not found. " & Chr(13) & _
                            "Please make sure that the file " & strImageName & " exists.", "TANK vs UFO", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

            ' On any failure the caller gets Nothing after the message, and each later Draw with
            ' it fails silently.
            bmp = Nothing
            Return bmp
        End Try

        Return bmp

    End Function

    Public Sub UnDraw(ByVal BackgroundImage As Image, ByVal WinHandle As IntPtr)


        Try

            Dim scrGraph As Graphics = Graphics.FromHwnd(WinHandle)

            ' Source and destination rectangles are the same, so the matching patch of the
            ' background is copied over the sprite's current spot. Callers must run this before
            ' changing Location.
            scrGraph.DrawImage(BackgroundImage, _
            New Rectangle(Me.Location.X, Me.Location.Y, _
            Me.IMAGE_SIZE.X, Me.IMAGE_SIZE.Y), New Rectangle(Me.Location.X, Me.Location.Y, _
            Me.IMAGE_SIZE.X, Me.IMAGE_SIZE.Y), GraphicsUnit.Pixel)

            scrGraph.Dispose()
        Catch
            ' Ignore Errors
        End Try

    End Sub

    Public Overloads Sub Draw(ByVal WinHandle As IntPtr)
        Try
            Dim scrGraph As Graphics = Graphics.FromHwnd(WinHandle)

            scrGraph.DrawImageUnscaled(BmpSource, Location.X, Location.Y)

            scrGraph.Dispose()
        Catch
            ' Ignore Errors
        End Try
    End Sub

    ''' <summary>
    ''' The parameter shadows the BmpSource field, so subclasses pass their own bitmap. The Using
    ''' block releases the Graphics even when the draw throws.
    ''' </summary>
    Public Overloads Sub Draw(ByVal BmpSource As Image, ByVal WinHandle As IntPtr)
        Try
            Using scrGraph As Graphics = Graphics.FromHwnd(WinHandle)
                scrGraph.DrawImageUnscaled(BmpSource, Location.X, Location.Y)
            End Using
        Catch
            ' Ignore Errors
        End Try
    End Sub

End Class
