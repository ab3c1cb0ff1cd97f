' Reads an SBEM input file into memory as text lines and picks out a few settings, which it
' exposes through the properties. Parse walks the same line collection in two passes. The first
' pass looks for an HTML-DR-REPORTS entry before the first .. line. The second pass finds the
' "SBEM" = COMPLIANCE block and reads BR-TYPE, TYPE and EPC-TYPE entries until that block's
' closing .. line.
Option Strict On
Option Explicit On 

Imports System.IO

''' <summary>
''' parses SBEM input files
''' </summary>
''' <remarks></remarks>
Public Class clsSBEMINPParser

#Region "Class Level Variables"

	Private m_sBR_TYPE As String = ""
	Private m_sEPC_TYPE As String = ""
	Private m_bTYPE_Present As Boolean = False
	Private m_bBR_TYPE_Present As Boolean = False
	Private m_bEPC_TYPE_Present As Boolean = False
	''' <summary>
	''' Parse sets this back to True for every file that exists, so only an HTML-DR-REPORTS entry in
	''' that file can turn it off.
	''' </summary>
	Private m_bCreateHTMLReports As Boolean = True
#End Region

	Public Property CreateHTMLReports() As Boolean
		Get
			Return m_bCreateHTMLReports
		End Get
		Set(ByVal Value As Boolean)
			m_bCreateHTMLReports = Value
		End Set
	End Property

	Public Sub CleanUp()
		m_sBR_TYPE = Nothing
		m_sEPC_TYPE = Nothing
	End Sub

	Public Property BR_TYPE() As String

		Get

			Return m_sBR_TYPE

		End Get

		Set(ByVal Value As String)

			m_sBR_TYPE = Value

		End Set

	End Property

	Public Property EPC_TYPE() As String

		Get

			Return m_sEPC_TYPE

		End Get

		Set(ByVal Value As String)

			m_sEPC_TYPE = Value

		End Set

	End Property

	Public Property TYPE_Present() As Boolean

		Get

			Return m_bTYPE_Present

		End Get

		Set(ByVal Value As Boolean)

			m_bTYPE_Present = Value

		End Set

	End Property

	Public Property BR_TYPE_Present() As Boolean

		Get

			Return m_bBR_TYPE_Present

		End Get

		Set(ByVal Value As Boolean)

			m_bBR_TYPE_Present = Value

		End Set

	End Property

	Public Property EPC_TYPE_Present() As Boolean

		Get

			Return m_bEPC_TYPE_Present

		End Get

		Set(ByVal Value As Boolean)

			m_bEPC_TYPE_Present = Value

		End Set

	End Property

	Public Sub Parse(ByVal pFileName As String)

		Dim bFound As Boolean = False
		Dim vLinesColl As New Collection
		Dim oFSReader As StreamReader = Nothing
		' The Collection is 1-based, which is why X starts at 1 and each pass stops once X exceeds
		' Count.
		Dim X As Integer = 1
		Dim CurrentLine As String = ""
		Dim sLeftEquation As String = ""
		Dim sRightOfEqual As String = ""
		Dim asItemsSplit() As String
		'
		Try

			' Cleared first so that a missing file, or a file without a compliance block, leaves
			' empty values and False flags instead of results from an earlier call.
			Me.BR_TYPE = ""
			Me.EPC_TYPE = ""
			Me.BR_TYPE_Present = False
			Me.EPC_TYPE_Present = False
			Me.TYPE_Present = False

			If File.Exists(pFileName) Then

				oFSReader = New StreamReader(pFileName)
				While oFSReader.Peek() > 0
					vLinesColl.Add(oFSReader.ReadLine())
				End While
				oFSReader.Close()
				oFSReader = Nothing
				X = 1
				'
				' default set to yes. Perform HTML Reports
				m_bCreateHTMLReports = True
				'
				While bFound = False
					'
					If X > vLinesColl.Count Then
						bFound = True
					End If
					'
					If bFound = False Then
						CurrentLine = CStr(vLinesColl(X))
						'
						asItemsSplit = CurrentLine.Split(CChar("="))
						' Only lines with exactly one '=' are used; a line such as A=B=C splits
						' into three parts and is skipped.
						If asItemsSplit.Length = 2 Then
							sLeftEquation = Trim(asItemsSplit(0))
							sRightOfEqual = Trim(asItemsSplit(1))
							' With "HTML-DR-REPORTS = no" the value becomes NO, which is not YES,
							' so reports are turned off; any value but YES, e.g. Y, also gives
							' False.
							If sLeftEquation IsNot Nothing AndAlso sRightOfEqual IsNot Nothing AndAlso Trim(UCase(sLeftEquation)) = "HTML-DR-REPORTS" Then
								'
								m_bCreateHTMLReports = (Trim(UCase(sRightOfEqual)) = "YES")
								'
							End If
						End If
						'
						If Trim(UCase(CurrentLine)) = ".." Then
							' The first .. line ends this pass, so an HTML-DR-REPORTS entry after
							' it is never seen.
							bFound = True
						End If
						X = X + 1
					End If
				End While
				'
				' reset
				bFound = False
				X = 1
				'#Find the line where compliance info in starting
				While bFound = False
					If X > vLinesColl.Count Then
						bFound = True
					End If
					If bFound = False Then
						CurrentLine = CStr(vLinesColl(X))
						'
						If Trim(UCase(CurrentLine)) = Trim(UCase("""SBEM"" = COMPLIANCE")) Then
							bFound = True
						End If
					End If
					' When the header is found, X stays on the header line. When it is not found,
					' X ends at Count + 1, which fails the range check below, so the type fields
					' stay empty.
					If bFound = False Then
						X = X + 1
					End If
				End While
				'
				If X >= 1 And X <= vLinesColl.Count Then
					'
					bFound = False
					X = X + 1
					'
					While bFound = False
						If X > vLinesColl.Count Then
							bFound = True
						End If
						If bFound = False Then
							CurrentLine = CStr(vLinesColl(X))
							'
							If Trim(UCase(CurrentLine)) = Trim(UCase("..")) Then
								bFound = True
							End If
							'
							If bFound = False Then
								asItemsSplit = CurrentLine.Split(CChar("="))
								If asItemsSplit.Length = 2 Then
									sLeftEquation = Trim(asItemsSplit(0))
									sRightOfEqual = Trim(asItemsSplit(1))
									If Not sLeftEquation Is Nothing And Not sRightOfEqual Is Nothing Then
										' TYPE and BR-TYPE both write the BR_TYPE value, so
										' whichever comes later in the block wins; the separate
										' flags record which key was present.
										If Trim(UCase(sLeftEquation)) = "BR-TYPE" Then
											Me.m_sBR_TYPE = CStr(sRightOfEqual.Clone)
											Me.BR_TYPE_Present = True
										End If
										If Trim(UCase(sLeftEquation)) = "TYPE" Then
											Me.m_sBR_TYPE = CStr(sRightOfEqual.Clone)
											Me.TYPE_Present = True
										End If
										If Trim(UCase(sLeftEquation)) = "EPC-TYPE" Then
											Me.m_sEPC_TYPE = CStr(sRightOfEqual.Clone)
											Me.EPC_TYPE_Present = True
										End If
									End If
								End If
							End If
						End If
						If bFound = False Then
							X = X + 1
						End If
					End While
				End If
			End If
			'
		Catch Ex As Exception

			' Any read or parse error leaves the type values empty and every presence flag False;
			' CreateHTMLReports keeps whatever the first pass set.
			Me.BR_TYPE = ""
			Me.BR_TYPE_Present = False
			Me.EPC_TYPE = ""
			Me.EPC_TYPE_Present = False
			Me.TYPE_Present = False

		Finally

			If Not oFSReader Is Nothing Then
				oFSReader.Close()
			End If
			oFSReader = Nothing

		End Try

	End Sub
End Class
