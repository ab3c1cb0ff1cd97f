Public Class frmAcknowledgements

#Region " Constructor "
    Public Sub New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

        '''Add any initialization after the InitializeComponent() call.

        'Populate the software license agreement:
        Dim MyAssembly As System.Reflection.Assembly
        Dim DummyString As String = ""
        Dim DummyFileStream As System.IO.Stream = Nothing
        Dim DummyStreamReader As System.IO.StreamReader = Nothing

        Try

            'Read the contents of the file into a stream
            MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
            ' The name is the root namespace plus the file name; a mismatch returns Nothing,
            ' making the StreamReader constructor throw into the catch below.
            DummyFileStream = MyAssembly.GetManifestResourceStream("PriraRia.LicenseAgreement.rtf")
            DummyStreamReader = New System.IO.StreamReader(DummyFileStream)
            DummyString = DummyStreamReader.ReadToEnd() 'Returns the text as a string

            'Initialise the deafult contents using the insternal file form:
            rtbSoftwareLicenseAgreement.Rtf = DummyString

        Catch ex As Exception
            ' A failed read leaves the tab blank rather than failing construction.
            rtbSoftwareLicenseAgreement.Rtf = ""
        Finally
            'Closing the stream will release the file from use
            If Not DummyStreamReader Is Nothing Then DummyStreamReader.Close()
            DummyStreamReader = Nothing
            If Not DummyFileStream Is Nothing Then DummyFileStream.Close()
            DummyFileStream = Nothing
            MyAssembly = Nothing
        End Try

    End Sub
#End Region

#Region " Control event handlers "
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Hide leaves the instance undisposed for reuse; with ControlBox off, this button or
            ' Enter is the only way to dismiss.
            Me.Hide()
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
#End Region

End Class
