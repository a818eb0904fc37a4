''' <summary>
''' Each instance drives one MCI device, addressed by the alias in m_SoundName. Two instances open
''' at the same time need different aliases.
''' </summary>
Public Class clsSound


    '------------------------------------------------------------------------------
    '  CLASS NAME    :  clsSound
    '------------------------------------------------------------------------------
    '  DESCRIPTION   :  This is the Sound Class used to play sounds in the game.
    '------------------------------------------------------------------------------

    Private blnIsPlaying As Boolean = False
    Private blnIsPaused As Boolean = False
    Private m_Filename As String = ""
    Private m_SoundName As String = "clip"


    ''' <summary>
    ''' This is the ANSI entry point, which matches the ANSI strings a VB Declare passes by default.
    ''' MCI reports errors in the return value, and every caller here discards it.
    ''' </summary>
    Private Declare Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" (ByVal lpstrCommand As String, _
            ByVal lpstrReturnString As String, _
            ByVal uReturnLength As Integer, _
            ByVal hwndCallback As Integer) As Integer

    Public WriteOnly Property FileName() As String
        Set(ByVal Value As String)
            m_Filename = Value
        End Set
    End Property

    Public WriteOnly Property SoundName() As String
        Set(ByVal Value As String)
            m_SoundName = Value
        End Set
    End Property

    Public ReadOnly Property IsPlaying() As Boolean
        Get
            Dim mode As String
            Dim cmd As String
            ' The buffer holds the 128 characters the device is told of, and the reply ends at its
            ' terminator. This getter also overwrites the flag that MMPlay and MMStop keep.
            mode = Space$(128)
            cmd = "status " & Trim$(m_SoundName) & " mode"
            mciSendString(cmd, mode, 128, 0)

            ' If the mode is "playing" then it's playing.
            If Split(mode, Chr(0))(0) = "playing" Then
                blnIsPlaying = True
            Else
                blnIsPlaying = False
            End If

            Return blnIsPlaying

        End Get
    End Property


    Public ReadOnly Property IsPaused() As Boolean
        Get
            Return blnIsPaused
        End Get
    End Property

    ''' <summary>
    ''' Takes an Object so it matches WaitCallback and can be queued on the thread pool. The flag is
    ''' set before the command, whatever the result.
    ''' </summary>
    Public Sub MMPlay(ByVal State As Object)

        Dim cmd As String    ' Command to send to MCI.
        Dim rValue As String    ' Return value from mciSendString.
        Try
            blnIsPlaying = True
            cmd = "play " & Trim$(m_SoundName)
            rValue = 0
            mciSendString(cmd, rValue, 0, 0)
        Catch
            ' Ignore errors.  Since this is a class, we don't want to
            ' display a message if an error occurs.
        End Try
    End Sub


    Public Sub MMOpen()
        Try
            Dim cmd As String    ' Command to send to MCI.
            Dim rValue As String    ' Return value from mciSendString.
            ' The path is quoted so that a path containing spaces stays a single argument. The
            ' alias names the device for every later command.
            cmd = "open """ & m_Filename _
                & """ alias " & Trim$(m_SoundName)
            rValue = 0
            mciSendString(cmd, rValue, 0, 0)
        Catch
            ' Ignore errors.  Since this is a class, we don't want to
            ' display a message if an error occurs.
        End Try
    End Sub

    Public Sub MMClose()
        Try
            Dim cmd As String    ' Command to send to MCI.
            Dim rValue As String    ' Return value from mciSendString.
            cmd = "close " & Trim$(m_SoundName)
            rValue = 0
            mciSendString(cmd, rValue, 0, 0)
        Catch
            ' Ignore errors.  Since this is a class, we don't want to
            ' display a message if an error occurs.
        End Try
    End Sub

    Public Sub MMStop()
        Try
            Dim cmd As String    ' Command to send to MCI.
            Dim rValue As String    ' Return value from mciSendString.
            cmd = "stop " & Trim$(m_SoundName)
            rValue = 0
            mciSendString(cmd, rValue, 0, 0)
            ' Set only after the call. The paused flag is left as it was.
            blnIsPlaying = False
        Catch

            ' Ignore errors.  Since this is a class, we don't want to
            ' display a message if an error occurs.
        End Try
    End Sub

    Public Sub MMResume()
        Try
            Dim cmd As String    ' Command to send to MCI.
            Dim rValue As String    ' Return value from mciSendString.
            cmd = "resume " & Trim$(m_SoundName)
            rValue = 0
            mciSendString(cmd, rValue, 0, 0)
            blnIsPaused = False
        Catch

            ' Ignore errors.  Since this is a class, we don't want to
            ' display a message if an error occurs.
        End Try
    End Sub

    Public Sub MMPause()
        Try
            Dim cmd As String    ' Command to send to MCI.
            Dim rValue As String    ' Return value from mciSendString.
            cmd = "pause " & Trim$(m_SoundName)
            rValue = 0
            mciSendString(cmd, rValue, 0, 0)
            blnIsPaused = True
        Catch

            ' Ignore errors.  Since this is a class, we don't want to
            ' display a message if an error occurs.
        End Try
    End Sub

    Public Property Volume() As Integer
        Get
            Dim left, right As Integer

            ' Get the volume on both channels.
            right = VolumeRight
            left = VolumeLeft

            ' If the volumes are different, return -1.
            If right <> left Then
                Return -1
            End If

            ' The volumes are the same so return the volume.
            Return right

        End Get
        Set(ByVal Value As Integer)
            ' Writes the same value to both channels, so the getter then returns that value unless
            ' one of the calls fails.
            VolumeRight = Value
            VolumeLeft = Value

        End Set
    End Property

    Public Property VolumeLeft() As Integer
        Get
            Dim vol As String    ' The volume of the left channel.
            ' The reply, up to its terminator, is converted with CInt. A non-numeric reply throws to
            ' the caller, because there is no Try here.
            vol = Space(128)

            ' Get the volume for the passed channel.
            mciSendString("status " & Trim$(m_SoundName) & " left " & "volume", vol, 128, 0)

            ' Return the converted string to an integer.
            Return CInt(Split(vol, Chr(0))(0))
        End Get
        Set(ByVal Value As Integer)
            Dim rValue As String    ' The return value (which is zero).
            rValue = 0

            ' Adjust the volume.
            mciSendString("setaudio " & Trim$(m_SoundName) & " left " & "volume to " & CStr(Value), rValue, 0, 0)
        End Set
    End Property

    Public Property VolumeRight() As Integer
        Get
            Dim vol As String    ' The volume of the right channel.
            vol = Space(128)

            ' Get the volume for the passed channel.
            mciSendString("status " & Trim$(m_SoundName) & " right " & "volume", vol, 128, 0)

            ' Return the converted string to an integer.
            Return CInt(Split(vol, Chr(0))(0))
        End Get
        Set(ByVal Value As Integer)
            Dim rValue As String    ' The return value (which is zero).
            rValue = 0

            ' Adjust the volume.
            mciSendString("setaudio " & Trim$(m_SoundName) & " right " & "volume to " & CStr(Value), rValue, 0, 0)
        End Set
    End Property


End Class
