Option Strict On
Option Explicit On

Partial Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Left empty until Display is called; an empty version yields the folder name "iSBEM_v".
    ''' </summary>
    Private m_SBEMVersion As String = ""
    Private m_CarbonCheckerVersion As String = ""

    ''' <summary>
    ''' The versions must be stored before ShowDialog, since the click handler builds its paths from
    ''' them.
    ''' </summary>
    Public Sub Display(ByVal pSBEMVersion As String, ByVal pCarbonCheckerVersion As String)

        'Store the SBEM version
        m_SBEMVersion = pSBEMVersion


        'Store the carbon checker version
        m_CarbonCheckerVersion = pCarbonCheckerVersion

        'Display the dialog
        ShowDialog()
    End Sub

    Private m_InEvent As Boolean = False

    Private Sub btnRefreshSBEMLinks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshSBEMLinks.Click

        'Avoid reentrancy
        If m_InEvent Then Exit Sub
        ' Set before any MsgBox runs, because a message box pumps messages and a second click
        ' could otherwise start a parallel check or relink.
        m_InEvent = True

        'Disable this form
        Me.Enabled = False

        Dim lSBEMFileName As String
        Dim lSBEMFolderName As String

        'Get an SBEM file name and folder name
        lSBEMFolderName = "iSBEM" & "_v" & m_SBEMVersion
        lSBEMFolderName = basMain.GetAppPath & "\" & lSBEMFolderName
        ' Folder and database share the base name, so version "4.1" gives <app
        ' path>\iSBEM_v4.1\iSBEM_v4.1.mdb, with the template at <app path>\iSBEM_v4.1\iNCT.
        lSBEMFileName = "iSBEM" & "_v" & m_SBEMVersion

        ' Both the version folder and its database must exist, otherwise the tool is not in the
        ' installation folder or the wrong version is installed, and the process ends at once.
        If Not (IO.Directory.Exists(lSBEMFolderName) AndAlso IO.File.Exists(lSBEMFolderName & "\" & lSBEMFileName & ".mdb")) Then

            'If this program is not run from the installation directory or an incorrect version of iSBEM is installed
            MsgBox("Please on run this tool ONLY from the installation directory " & vbNewLine & "of PrireRel Carbon Checker " & m_CarbonCheckerVersion & ".", MsgBoxStyle.Exclamation)
            End
        Else

            'Warn that carbon checker MUST not run during refreshing
            MsgBox("Please ensure for a successfull refreshing of the database connections " & vbNewLine & "that PrireRel Carbon Checker is not running currently." & vbNewLine & vbNewLine & "Please close any running instance of PrireRel Carbon Checker.", MsgBoxStyle.Exclamation)

            'Check if SBEM and SBEM template files are properly linked
            Dim lIsLinkedProperly As Boolean = False
            Try
                ' If the check throws, the result stays False, so after the error is shown a
                ' relink is still attempted.
                lIsLinkedProperly = basMain.AreSBEMLinkedLinkedTablesLinkedProperly(lSBEMFolderName & "\" & lSBEMFileName & ".mdb", lSBEMFolderName & "\" & "iNCT")
            Catch ex As Exception
                basMain.ReportError(ex, "Error during checking of status of database connection.")
            End Try

            'If SBEM and SBEM template files are not linked properly
            If Not lIsLinkedProperly Then

                'Relink the SBEM linked tables
                Dim lRefreshed As Boolean = False
                ' Every outcome below ends the process with End, whether the relink succeeds or
                ' fails.
                Try
                    ' - Attempt to refresh the linked tables
                    basMain.RefreshSBEMLinkedTables(lSBEMFolderName & "\" & lSBEMFileName & ".mdb", lSBEMFolderName & "\" & "iNCT")

                    ' - In case of success
                    lRefreshed = True

                Catch ex As Exception
                    ' - In case of error
                    lRefreshed = False

                    'Display a warning message
                    basMain.ReportError(New Exception("Error occured during refreshing of database connection." & vbNewLine & _
                                                        "Please contact PrireRel." & vbNewLine & vbNewLine & _
                                                        ex.Message, ex), Nothing)

                    'Quit - HARD
                    End
                Finally

                    'Alert user to that refresh is successfully done
                    If lRefreshed Then

                        'Tell user that the refreshing has been successful
                        MsgBox("Refreshing of database connection successfully completed.", MsgBoxStyle.Information)

                        'Quit - HARD
                        End
                    End If
                End Try

            Else

                'Tell user that no refreshing is needed
                MsgBox("Database connections are refreshed properly. No refreshing is needed.", MsgBoxStyle.Information)

                'Quit - HARD
                End
            End If
        End If

        'Enable this form
        Me.Enabled = True

        'Exit
        m_InEvent = False
    End Sub

End Class
