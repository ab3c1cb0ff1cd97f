' Splits a command line into words and classifies each word as a switch or a plain parameter. It
' then answers questions about the result, such as which word names the project file and whether
' particular switches are present. Parse must be called first: it resets the list and fills it
' through AddParam, and the read-only properties only scan that list. clsCmdLineParameter is the
' immutable record kept for each word, holding the switch flag, the text without its leading
' marker, and its position in the list.
Option Strict On
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class clsCmdLineParameter
    Private _isSwitch As Boolean = False
    Private _paramText As String = ""
    Private _index As Integer = 0
    Sub New(ByVal pIsSwitch As Boolean, ByVal pParamText As String, ByVal pIndex As Integer)
        _isSwitch = pIsSwitch
        _paramText = pParamText
        _index = pIndex
    End Sub
    ReadOnly Property IsSwitch() As Boolean
        Get
            IsSwitch = _isSwitch
        End Get
    End Property
    ReadOnly Property ParamText() As String
        Get
            ParamText = _paramText
        End Get
    End Property
    ReadOnly Property Index() As Integer
        Get
            Index = _index
        End Get
    End Property
End Class

Public Class clsCmdLineParser
    Private cQuot As String = VB.Chr(34)
    Private cSpace As String = VB.Chr(32)
    Private cTab As String = VB.Chr(9).ToString
    Private cSwitchMinus As String = "-"
    Private cSwitchSlash As String = "/"
    Private _params As New ArrayList
    Private _parseSuccess As Boolean = False
    ''' <summary>
    ''' A word starting with - or / becomes a switch with that first character stripped, unless a
    ''' file exists at that exact path; this lets a path such as /data/a.prj stay a plain parameter.
    ''' A lone - or / is dropped. Index is the list count at insertion, so dropped words leave no
    ''' gaps.
    ''' </summary>
    Private Sub AddParam(ByVal pWord As String)
        If pWord Is Nothing Then Exit Sub
        If pWord = "" Then Exit Sub
        If (VB.Left(pWord, 1) = cSwitchMinus Or VB.Left(pWord, 1) = cSwitchSlash) And Not System.IO.File.Exists(pWord) Then
            If VB.Len(pWord) > 1 Then
                Dim P As New clsCmdLineParameter(True, pWord.Substring(1), _params.Count)
                _params.Add(P)
            End If
        Else
            Dim P As New clsCmdLineParameter(False, pWord, _params.Count)
            _params.Add(P)
        End If
    End Sub
    ReadOnly Property ParseSuccess() As Boolean
        Get
            ParseSuccess = _parseSuccess
        End Get
    End Property
    ReadOnly Property ParamCount() As Integer
        Get
            ParamCount = _params.Count
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing instead of throwing for an index below 0 or at or beyond ParamCount.
    ''' </summary>
    Default ReadOnly Property Param(ByVal pIndex As Integer) As clsCmdLineParameter
        Get
            Dim P As clsCmdLineParameter
            P = Nothing
            If pIndex >= 0 And pIndex < _params.Count Then
                P = DirectCast(_params(pIndex), clsCmdLineParameter)
            End If
            Param = P
        End Get
    End Property
    Public Sub Parse(ByVal pCmdLine As String)
        _params.Clear()
        _parseSuccess = False
        Try
            Dim lInd As Integer = 0
            Dim sChar As String = ""
            Dim bQuotOpen As Boolean = False
            Dim sWord As String = ""
            ' An empty or Nothing command line leaves the method here with no parameters and
            ' ParseSuccess still False.
            If pCmdLine Is Nothing Or pCmdLine = "" Then Exit Sub
            sWord = ""
            bQuotOpen = False
            For lInd = 1 To VB.Len(pCmdLine)
                sChar = VB.Mid(pCmdLine, lInd, 1)
                ' Quote characters are never added to a word; they only toggle whether spaces and
                ' tabs split. For example, /maintenance "C:\My Files\a.prj" gives the two words
                ' /maintenance and C:\My Files\a.prj. An unclosed quote keeps the rest of the line
                ' in one word.
                If sChar = cQuot Then
                    bQuotOpen = Not bQuotOpen
                ElseIf (sChar = cSpace Or sChar = cTab) And Not bQuotOpen Then
                    If sWord <> "" Then
                        AddParam(sWord)
                        sWord = ""
                    End If
                Else
                    sWord = sWord & sChar
                End If
            Next
            ' The loop adds a word only when it meets a separator, so the final word has to be
            ' added here.
            If sWord <> "" Then AddParam(sWord)
            _parseSuccess = True
        Catch ex As Exception
            _params.Clear()
            _parseSuccess = False
        End Try
    End Sub
    ReadOnly Property ProjectFileName() As String
        Get
            Dim sProjectFileName As String
            Dim p As clsCmdLineParameter
            Dim lInd As Integer = 0

            sProjectFileName = ""
            ' The first plain parameter wins; with none, an empty string is returned.
            For lInd = 0 To _params.Count - 1
                p = DirectCast(_params(lInd), clsCmdLineParameter)
                If Not p.IsSwitch Then
                    sProjectFileName = p.ParamText
                    Exit For
                End If
            Next

            ProjectFileName = sProjectFileName
        End Get
    End Property
    ReadOnly Property IsMaintenanceMode() As Boolean
        Get
            Dim bIsMaintenanceMode As Boolean = False
            Dim p As clsCmdLineParameter
            Dim lInd As Integer = 0

            For lInd = 0 To _params.Count - 1
                p = DirectCast(_params(lInd), clsCmdLineParameter)
                If p.IsSwitch Then
                    ' The comparison is made in upper case, so -maintenance and /Maintenance both
                    ' match, whereas the pay-per-click switch below needs its exact spelling.
                    If p.ParamText.ToUpper = "MAINTENANCE" Then
                        bIsMaintenanceMode = True
                        Exit For
                    End If
                End If
            Next

            IsMaintenanceMode = bIsMaintenanceMode
        End Get
    End Property
    ReadOnly Property IsPayPerClickMaintenanceMode() As Boolean
        Get
            Dim bIsPAYperCLICKmaintenanceMode As Boolean = False
            Dim p As clsCmdLineParameter
            Dim lInd As Integer = 0

            For lInd = 0 To _params.Count - 1
                p = DirectCast(_params(lInd), clsCmdLineParameter)
                If p.IsSwitch Then
                    If p.ParamText = "PAYperCLICKmaintenance" Then
                        bIsPAYperCLICKmaintenanceMode = True
                        Exit For
                    End If
                End If
            Next

            IsPayPerClickMaintenanceMode = bIsPAYperCLICKmaintenanceMode
        End Get
    End Property
    ReadOnly Property IsAutoRunModeCalcQuit() As Boolean
        Get
            Dim bIsAutoRunModeCalcQuit As Boolean = False

            IsAutoRunModeCalcQuit = bIsAutoRunModeCalcQuit
        End Get
    End Property
End Class
