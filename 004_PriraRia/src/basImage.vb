' Captures what a control currently shows as a bitmap, optionally repaints its opaque black pixels
' in a configured ink colour, and then either saves it to a file chosen in a dialog or places it
' on the clipboard. Both public entry points stop early in trial mode and otherwise go through
' GetWindowPicture, which draws the control and applies the recolouring when DXFUseSetColour is
' set. A separate module redraws any image into a 24-bit RGB bitmap and inverts every byte of its
' pixel data.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices


Friend Module SystemDrawingImageExtensions
    'Used for converting trace images to black and white.
    'See here: http://www.codeproject.com/Tips/606575/Inverse-Colors-in-Image-using-VB-NET
    Public Function ConvertToBitmap(pImage As Image) As Bitmap
        ' 24bppRgb has three bytes per pixel and no alpha, so Invert can treat every byte the same
        ' way; any transparency in the source is dropped.
        Dim bm As New Bitmap(pImage.Width, pImage.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim rect As New Rectangle(0, 0, bm.Width, bm.Height)
        bm.SetResolution(pImage.HorizontalResolution, pImage.VerticalResolution)
        Using grp As Graphics = Graphics.FromImage(bm)
            grp.DrawImage(pImage, rect, 0, 0, pImage.Width, pImage.Height, GraphicsUnit.Pixel)
        End Using

        Return bm
    End Function
    Public Function Invert(pImage As Image) As Image
        Dim bm As Bitmap = ConvertToBitmap(pImage)
        Dim bmData As BitmapData
        Dim rect As New Rectangle(0, 0, bm.Width, bm.Height)

        bmData = bm.LockBits(rect, ImageLockMode.ReadWrite, bm.PixelFormat)

        Dim ptr As IntPtr = bmData.Scan0
        ' Stride can include padding at the end of each row, for example width 10 gives 30 pixel
        ' bytes padded to a stride of 32, so those padding bytes are copied and inverted too.
        Dim bytes As Integer = (Math.Abs(bmData.Stride) * bm.Height)
        Dim rgbValues(bytes - 1) As Byte
        Marshal.Copy(ptr, rgbValues, 0, bytes)

        For i As Integer = 0 To rgbValues.Length - 1
            ' Each channel becomes 255 minus itself, so 200 turns into 55; the result always fits
            ' in a byte.
            rgbValues(i) = Convert.ToByte(Byte.MaxValue - rgbValues(i))
        Next

        Marshal.Copy(rgbValues, 0, ptr, bytes)
        bm.UnlockBits(bmData)
        ' The new bitmap is returned only after its bits are unlocked, and the input image is left
        ' unchanged.
        Invert = bm
    End Function
End Module

''' <summary>
''' Holds general purpose and misc procedures.
''' </summary>
''' <remarks></remarks>
Friend Module basImage

    Private Function GetWindowPicture(ByVal ctrl As Control) As Bitmap

        Dim PIC As New Bitmap(ctrl.Width, ctrl.Height)
        ' The picture is what the control shows, drawn by the control itself (a copy from the
        ' screen's device context needs gdi32, which is Windows only).
        ctrl.DrawToBitmap(PIC, New Rectangle(0, 0, ctrl.Width, ctrl.Height))

        ' Recolouring runs only after the control has drawn itself into the bitmap.
        If DXFUseSetColour = True Then
            ' Runs only after DrawToBitmap, so the control's own drawing is what gets recoloured.
            PIC = ConvertBitmapToUserDefinedInkColour(PIC, DXFSetColour)
        End If

        Return PIC
    End Function
    ''' <summary>
    ''' Changes bm in place and returns the same object, reading and writing one pixel at a time.
    ''' </summary>
    Private Function ConvertBitmapToUserDefinedInkColour(ByVal bm As Bitmap, ByVal col As Color) As Bitmap
        For x As Integer = 0 To bm.Width - 1

            For y As Integer = 0 To bm.Height - 1

                Dim TransCol As Color = bm.GetPixel(x, y)

                ' A pixel counts as black only when R, G, B and A all match opaque black, so a
                ' dark grey such as 1,1,1 keeps its colour.
                If IsNotSameColor(TransCol, Color.Black) = False Then
                    bm.SetPixel(x, y, col)
                End If

            Next y

        Next x
        Return bm
    End Function
    Private Function IsNotSameColor(ByRef first As Color, ByRef second As Color) As Boolean
        If first.R.Equals(second.R) AndAlso first.G.Equals(second.G) AndAlso first.B.Equals(second.B) AndAlso first.A.Equals(second.A) Then
            'its the same color
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub SaveImageOfControl(ByVal ctrl As Control, ByVal SaveDialog As SaveFileDialog)

        ' The trial check comes first, so no capture happens in trial mode.
        If IsTrialVersion() Then
            ReportInformation("This feature is not available in the trial version.", Nothing)
            Exit Sub
        End If

        Dim PIC As Bitmap = GetWindowPicture(ctrl)

        SaveDialog.InitialDirectory = "."
        SaveDialog.Filter = "Jpeg (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp|GIF (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif"
        SaveDialog.AddExtension = True
        SaveDialog.FileName = ""
        If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim strFilename As String = ""
            strFilename = SaveDialog.FileName
            ' Bmp and an empty extension are the fallback if FilterIndex is outside 1 to 4,
            ' leaving the filename as typed.
            Dim Format As System.Drawing.Imaging.ImageFormat = Drawing.Imaging.ImageFormat.Bmp
            Dim Ext As String = ""
            Select Case SaveDialog.FilterIndex
                Case 1
                    Ext = ".jpg"
                    Format = System.Drawing.Imaging.ImageFormat.Jpeg
                Case 2
                    Ext = ".bmp"
                    Format = System.Drawing.Imaging.ImageFormat.Bmp
                Case 3
                    Ext = ".gif"
                    Format = System.Drawing.Imaging.ImageFormat.Gif
                Case 4
                    Ext = ".tif"
                    Format = System.Drawing.Imaging.ImageFormat.Tiff
            End Select
            If Not Ext = "" Then
                ' Compared upper-case after trimming, so "PLAN.GIF" is kept, while "plan" with the
                ' GIF filter becomes "plan.gif".
                If Not Trim(UCase(strFilename)).EndsWith(Ext.ToUpper) Then
                    strFilename = strFilename & Ext
                End If
            End If
            PIC.Save(strFilename, Format)
        End If
        ' Reached whether the dialog was accepted or cancelled.
        PIC.Dispose()

    End Sub
    Public Sub CopyImageToClipboard(ByVal ctrl As Control)

        If IsTrialVersion() Then
            ReportInformation("This feature is not available in the trial version.", Nothing)
            Exit Sub
        End If

        Dim PIC As Bitmap = GetWindowPicture(ctrl)
        ' Passing True keeps the image on the clipboard after the application exits.
        Clipboard.SetDataObject(PIC, True)

    End Sub


End Module
