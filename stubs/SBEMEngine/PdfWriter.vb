' Stand-in for the calculation engine's report PDFs: one A4 page with a title, the project name and
' text lines in
' Helvetica, written by hand (catalog, pages, page, font, content stream, cross-reference table).

Friend Module PdfWriter

    Public Sub Write(ByVal fileName As String, ByVal title As String, ByVal project As String, ByVal lines As IEnumerable(Of String))
        Dim content As New StringBuilder
        content.Append("BT /F1 14 Tf 50 790 Td (" & Escape(title) & ") Tj ET" & vbLf)
        content.Append("BT /F1 11 Tf 50 770 Td (" & Escape(project) & ") Tj ET" & vbLf)
        Dim y As Integer = 740
        For Each t As String In lines
            If y < 40 Then Exit For
            content.Append("BT /F1 10 Tf 50 " & y & " Td (" & Escape(t) & ") Tj ET" & vbLf)
            y -= 15
        Next
        Dim objects As String() = {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>",
            "<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content.ToString() & "endstream"}
        Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i As Integer = 0 To objects.Length - 1
            offsets.Add(pdf.Length)
            pdf.Append((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Integer = pdf.Length
        pdf.Append("xref" & vbLf & "0 " & (objects.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each o As Integer In offsets
            pdf.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        pdf.Append("trailer" & vbLf & "<< /Size " & (objects.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        File.WriteAllBytes(fileName, Encoding.ASCII.GetBytes(pdf.ToString()))
        EngineMain.Log.Add("Written: " & fileName)
    End Sub

    ''' <summary>PDF string text: ASCII only, with \ ( ) escaped.</summary>
    Private Function Escape(ByVal t As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In t
            If c = "\"c OrElse c = "("c OrElse c = ")"c Then sb.Append("\"c)
            sb.Append(If(AscW(c) >= 32 AndAlso AscW(c) < 127, c, "?"c))
        Next
        Return sb.ToString()
    End Function

End Module
