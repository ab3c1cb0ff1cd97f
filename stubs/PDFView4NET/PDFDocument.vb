' Stand-in for PDFView4NET's document classes (O2S.Components.PDFView4NET.PDFDocument, PDFPage), a
' commercial PDF renderer not served here. A loaded document is kept as a temporary file; its page
' count, sizes and rotations come from Debian's pdfinfo and a page becomes a Bitmap through
' pdftoppm (both from poppler-utils).
Namespace O2S.Components.PDFView4NET

    Public Enum PDFPageLayout
        SinglePage
    End Enum

    Public Enum PDFPageMode
        Normal
    End Enum

    Public Enum PDFPageRotation
        Rotation_0 = 0
        Rotation_90 = 90
        Rotation_180 = 180
        Rotation_270 = 270
    End Enum

    Public Class PDFDocument
        Inherits System.ComponentModel.Component

        Private m_FileName As String

        Public Sub New()
        End Sub

        Public Sub New(container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Pages As New PDFPageCollection()
        Public Property SerialNumber As String
        Public Property Metadata As Object
        Public Property PageLayout As PDFPageLayout
        Public Property PageMode As PDFPageMode

        Public ReadOnly Property PageCount As Integer
            Get
                Return Pages.Count
            End Get
        End Property

        ''' <summary>Reads the whole stream, from its start, as a PDF document.</summary>
        Public Sub Load(stream As Stream)
            Close()
            If stream.CanSeek Then stream.Seek(0, SeekOrigin.Begin)
            m_FileName = Path.GetTempFileName()
            Using f = File.Create(m_FileName)
                stream.CopyTo(f)
            End Using
            Try
                ReadPages(Poppler("pdfinfo", "-f 1 -l 2147483647 """ & m_FileName & """"))
            Catch
                Close()
                Throw
            End Try
        End Sub

        ' Lines such as "Pages: 2", "Page    1 size: 595 x 842 pts (A4)" and "Page    1 rot:  90".
        Private Sub ReadPages(info As String)
            For Each line In info.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim parts = line.Split({" "c, ":"c}, StringSplitOptions.RemoveEmptyEntries)
                If parts.Length >= 6 AndAlso parts(0) = "Page" AndAlso parts(2) = "size" Then
                    Pages.Add(New PDFPage(Me, Pages.Count + 1, ParseNumber(parts(3)), ParseNumber(parts(5))))
                ElseIf parts.Length >= 4 AndAlso parts(0) = "Page" AndAlso parts(2) = "rot" Then
                    Pages(CInt(parts(1)) - 1).Rotation = CType((CInt(ParseNumber(parts(3))) Mod 360 + 360) Mod 360, PDFPageRotation)
                End If
            Next
            If Pages.Count = 0 Then Throw New InvalidDataException("The PDF document has no pages.")
        End Sub

        Private Shared Function ParseNumber(text As String) As Double
            Return Double.Parse(text, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Renders one page (numbered from 1) at the given resolution into a Bitmap.</summary>
        Friend Function RenderPage(pageNumber As Integer, dpi As Integer) As Bitmap
            If m_FileName Is Nothing Then Throw New InvalidOperationException("The PDF document is closed.")
            Dim prefix = m_FileName & "-page"
            Poppler("pdftoppm", String.Format("-f {0} -l {0} -r {1} -png -singlefile ""{2}"" ""{3}""", pageNumber, dpi, m_FileName, prefix))
            Try
                Using image = System.Drawing.Image.FromFile(prefix & ".png")
                    Return New Bitmap(image)
                End Using
            Finally
                File.Delete(prefix & ".png")
            End Try
        End Function

        ''' <summary>Runs a poppler-utils program and returns its output; its error text if it fails.</summary>
        Private Shared Function Poppler(program As String, arguments As String) As String
            Dim start As New ProcessStartInfo(program, arguments) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .CreateNoWindow = True}
            Using p = Process.Start(start)
                Dim errorText = p.StandardError.ReadToEndAsync()
                Dim output = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New InvalidDataException(program & " could not read the PDF document: " & errorText.Result.Trim())
                Return output
            End Using
        End Function

        Public Sub Close()
            Pages.Clear()
            If m_FileName IsNot Nothing AndAlso File.Exists(m_FileName) Then File.Delete(m_FileName)
            m_FileName = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            Close()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    Public Class PDFPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of PDFPage)
    End Class

    Public Class PDFPage

        Private ReadOnly m_Document As PDFDocument
        Private ReadOnly m_Number As Integer

        Friend Sub New(document As PDFDocument, number As Integer, width As Double, height As Double)
            m_Document = document
            m_Number = number
            Me.Width = width
            Me.Height = height
        End Sub

        ''' <summary>Width and height of the unrotated page, in points (1/72 inch).</summary>
        Public ReadOnly Property Width As Double
        Public ReadOnly Property Height As Double
        Public Property Rotation As PDFPageRotation
        Public ReadOnly Property Annotations As New Annotations.PDFAnnotationCollection()

        ''' <summary>The page as shown (rotation applied), at dpi pixels per inch.</summary>
        Public Function ConvertToImage(dpi As Integer) As Bitmap
            Return m_Document.RenderPage(m_Number, dpi)
        End Function

    End Class

End Namespace
