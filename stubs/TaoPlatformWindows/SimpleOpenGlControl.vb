' Stand-in for Tao.Platform.Windows.SimpleOpenGlControl, Tao's OpenGL control, which works through
' WGL and so only on Windows. This one is OpenTK's GLControl (Debian libopentk1.1-cil), which makes
' the context through GLX: InitializeContexts creates it and makes it current, and each Paint makes
' it current first and swaps the buffers after, as the Auto... properties say. The program's own
' drawing goes through the real Tao.OpenGl, which draws into whatever context is current. Since no
' window picture can be copied here, DrawToBitmap (the program's saved and copied images) gets the
' last frame read back from GL.
Namespace Tao.Platform.Windows

    Public Class SimpleOpenGlControl
        Inherits OpenTK.GLControl

        ' The pixel format is chosen when the control is made, so it takes these bit depths, the
        ' ones the program's designers set; the properties below keep what is set.
        Private Const DEFAULT_COLOR_BITS As Byte = 32
        Private Const DEFAULT_DEPTH_BITS As Byte = 16

        Public Sub New()
            MyBase.New(New OpenTK.Graphics.GraphicsMode(New OpenTK.Graphics.ColorFormat(DEFAULT_COLOR_BITS), DEFAULT_DEPTH_BITS, 0, 0, New OpenTK.Graphics.ColorFormat(0)))
        End Sub

        Public Property AccumBits As Byte = 0
        Public Property ColorBits As Byte = DEFAULT_COLOR_BITS
        Public Property DepthBits As Byte = DEFAULT_DEPTH_BITS
        Public Property StencilBits As Byte = 0

        Public Property AutoCheckErrors As Boolean
        Public Property AutoFinish As Boolean
        Public Property AutoMakeCurrent As Boolean = True
        Public Property AutoSwapBuffers As Boolean = True

        ''' <summary>Creates the window and its GL context and makes the context current.</summary>
        Public Sub InitializeContexts()
            If Not IsHandleCreated Then CreateHandle()
            MakeCurrent()
        End Sub

        ''' <summary>Releases and frees the GL context (it may already be gone with the window). A GL
        ''' context belongs to the thread that made it: from another one (the finalizer's, at exit)
        ''' there is nothing to release, and asking OpenTK for it would make the window again.</summary>
        Public Sub DestroyContexts()
            If IsDisposed OrElse Not IsHandleCreated OrElse InvokeRequired Then Return
            If Context IsNot Nothing AndAlso Not Context.IsDisposed Then
                If Context.IsCurrent Then Context.MakeCurrent(Nothing)
                Context.Dispose()
            End If
        End Sub

        Private m_InWindowPaint As Boolean

        Protected Overrides Sub WndProc(ByRef m As Message)
            Const WM_PAINT As Integer = &HF
            Dim outer = m_InWindowPaint
            m_InWindowPaint = (m.Msg = WM_PAINT)
            MyBase.WndProc(m)
            m_InWindowPaint = outer
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If Not m_InWindowPaint AndAlso IsHandleCreated Then
                ' A paint into something else (DrawToBitmap): it gets the picture GL shows.
                Using picture = ReadPicture()
                    e.Graphics.DrawImage(picture, 0, 0)
                End Using
                Return
            End If
            If AutoMakeCurrent Then MakeCurrent()
            MyBase.OnPaint(e)
            If AutoFinish Then OpenTK.Graphics.OpenGL.GL.Finish()
            If AutoCheckErrors Then
                Dim err = OpenTK.Graphics.OpenGL.GL.GetError()
                If err <> OpenTK.Graphics.OpenGL.ErrorCode.NoError Then Throw New InvalidOperationException("OpenGL error: " & err.ToString())
            End If
            If AutoSwapBuffers Then SwapBuffers()
        End Sub

        ' The last frame drawn: the swap copies it to the window, and Mesa keeps it in the back buffer.
        Private Function ReadPicture() As Drawing.Bitmap
            MakeCurrent()
            OpenTK.Graphics.OpenGL.GL.ReadBuffer(OpenTK.Graphics.OpenGL.ReadBufferMode.Back)
            Dim picture As New Drawing.Bitmap(Math.Max(ClientSize.Width, 1), Math.Max(ClientSize.Height, 1), Drawing.Imaging.PixelFormat.Format32bppRgb)
            Dim data = picture.LockBits(New Drawing.Rectangle(Drawing.Point.Empty, picture.Size), Drawing.Imaging.ImageLockMode.WriteOnly, picture.PixelFormat)
            OpenTK.Graphics.OpenGL.GL.ReadPixels(0, 0, picture.Width, picture.Height, OpenTK.Graphics.OpenGL.PixelFormat.Bgra, OpenTK.Graphics.OpenGL.PixelType.UnsignedByte, data.Scan0)
            picture.UnlockBits(data)
            ' GL's rows run bottom to top.
            picture.RotateFlip(Drawing.RotateFlipType.RotateNoneFlipY)
            Return picture
        End Function

    End Class

End Namespace
