''' <summary>
''' Edits the door type of a single clsOpening and shows its surface area. Initialise keeps a
''' reference to the caller's object and fills the controls from it, so it must run before the form
''' is shown. On OK only DoorType is written back into that same object and Tag becomes "OK"; the
''' area box is for display and is never copied back.
''' </summary>
Public Class frmDoor

#Region "Private Details - Form related"

    ''' <summary>
    ''' The caller's object, changed in place on OK.
    ''' </summary>
    Private m_cDoor As clsOpening

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        HelpProvider1.HelpNamespace = GetHelpNamespace()
        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "Public Methods"

    Public Sub Initialise(ByVal cDoor As clsOpening)

        m_cDoor = cDoor
        PopulateSettingsFromClass()

    End Sub

#End Region

#Region "Population From Class Procedures"

    Private Sub PopulateSettingsFromClass()

        With m_cDoor
            PopulateDoorTypeComboBox(cboDoorType)
            cboDoorType.Text = .DoorType
            ' The area is converted to Decimal for the NumericUpDown, which throws if the value
            ' lies outside its Minimum and Maximum.
            nudSurfaceArea.Value = CType(.GetArea, Decimal)
        End With

    End Sub

#End Region

#Region "Population to Class Procedures"

    Private Sub PopulateClassFromSettings()

        With m_cDoor
            .DoorType = cboDoorType.Text
        End With

    End Sub

#End Region

#Region "Save and Cancel Buttons Pressed"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try
            PopulateClassFromSettings()
            Tag = "OK"
            Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Cancel leaves m_cDoor untouched; the caller tells the outcome from Tag.
            Tag = "Cancel"
            Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub lblSurfaceArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSurfaceArea.Click

    End Sub

    Private Sub frmDoor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub nudSurfaceArea_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudSurfaceArea.ValueChanged

    End Sub

#End Region

End Class
