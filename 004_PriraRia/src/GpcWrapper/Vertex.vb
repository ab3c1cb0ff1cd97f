#Region " Imports Statements "

' Imports Statements
Imports System.Runtime.InteropServices

#End Region

#Region " GpcGeneralPolygon Class "
Namespace GpcWrapper

    '''------------------------------------------------------------------------------
    ''' TITLE	 : Vertex
    ''' 
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure Vertex
        ' Fields
        Public X As Double
        ''' <summary>
        ''' Sequential layout keeps X before Y in memory, so the structure matches two consecutive
        ''' doubles when marshalled.
        ''' </summary>
        Public Y As Double

        ' Constructors
        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        ' Methods
        Public Overrides Function ToString() As String
            ' Uses each Double's current-culture ToString, so New Vertex(1.5, 2) gives "(1.5,2)"
            ' under a culture whose decimal separator is a period.
            Return "(" + Me.X.ToString + "," + Me.Y.ToString + ")"
        End Function

    End Structure


End Namespace

#End Region
