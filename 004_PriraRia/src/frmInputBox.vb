''' <summary>
''' A text-entry dialog: the caller sets or reads EnteredText, which maps straight to the txtValue
''' box, then checks the form's DialogResult. On load the OK and Cancel buttons are given matching
''' DialogResult values, so either click closes the form with that result.
''' </summary>
Public Class frmInputBox
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This runs after InitializeComponent because HelpProvider1 only exists once that call has
        ' created it.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public Property EnteredText() As String
        Get
            Return Me.txtValue.Text
        End Get
        Set(ByVal Value As String)
            Me.txtValue.Text = Value
        End Set
    End Property

    Private Sub frmInputBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When clicked, a button with a DialogResult sets the form's result, which the Close calls
        ' in the click handlers leave in place.
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
