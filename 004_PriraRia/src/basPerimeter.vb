''' <summary>
''' Answers the perimeter-length menu questions for a face: whether editing or resetting to the
''' default is allowed, and which caption to show. Overloads that take a surface part serve the
''' part-level menu, those without serve the surface itself, and the zone overload gives the
''' zone-wide caption.
''' </summary>
Public Module basPerimeter
    Public Function IsPerimeterLengthPossibleEdit(ByVal pSurface As clsSurface, ByVal pFace As clsFace) As Boolean
		Dim lreturnvalue As Boolean
		' For a wall, exactly one of the two edit checks is True. The surface itself can be edited
		' only while it has no parts, and once parts exist only the part overload allows editing.
		lreturnvalue = pFace.FaceType = eFaceType.Wall And pSurface.Parts.Count = 0
		Return lreturnvalue
	End Function
	Public Function IsPerimeterLengthPossibleEdit(ByVal pSurface As clsSurface, ByVal pFace As clsFace, ByVal pSurfacePart As clsSurfacePart) As Boolean
		Dim lreturnvalue As Boolean
		lreturnvalue = pFace.FaceType = eFaceType.Wall And pSurface.Parts.Count > 0
		Return lreturnvalue
	End Function


	''' <summary>
	''' Resetting to the default is offered for any wall face, whether or not the surface has parts.
	''' </summary>
	Public Function IsPerimeterLengthPossibleSetToDefault(ByVal pSurface As clsSurface, ByVal pFace As clsFace) As Boolean
		Dim lreturnvalue As Boolean
		lreturnvalue = pFace.FaceType = eFaceType.Wall
		Return lreturnvalue
	End Function

	Public Function IsPerimeterLengthPossibleSetToDefault(ByVal pSurface As clsSurface, ByVal pFace As clsFace, ByVal pSurfacePart As clsSurfacePart) As Boolean
        Dim lreturnvalue As Boolean
        lreturnvalue = pFace.FaceType = eFaceType.Wall
        Return lreturnvalue
    End Function

    ''' <summary>
    ''' The ampersand makes the following letter the menu access key, here P.
    ''' </summary>
    Public Function GetMenuItemTextPerimeterLengthEdit(ByVal pSurface As clsSurface, ByVal pFace As clsFace) As String
        Dim lReturnValue As String = ""
        lReturnValue = "Edit &Perimeter Length"
        GetMenuItemTextPerimeterLengthEdit = lReturnValue
    End Function

	Public Function GetMenuItemTextPerimeterLengthEdit(ByVal pSurface As clsSurface, ByVal pFace As clsFace, ByVal pSurfacePart As clsSurfacePart) As String
		Dim lReturnValue As String = ""
		lReturnValue = "Edit &Perimeter Length"
		GetMenuItemTextPerimeterLengthEdit = lReturnValue
	End Function

	Public Function GetMenuItemTextPerimeterLengthSetToDefault(ByVal pZone As clsZone) As String
		Dim lReturnValue As String = ""
		lReturnValue = "Set Perimeter &Length of Walls To Use Default"
		GetMenuItemTextPerimeterLengthSetToDefault = lReturnValue
	End Function

	Public Function GetMenuItemTextPerimeterLengthSetToDefault(ByVal pSurface As clsSurface, ByVal pFace As clsFace) As String
		Dim lReturnValue As String = ""
		' When parts exist, the caption warns that resetting the surface also resets every one of
		' its parts.
		If pSurface.Parts.Count = 0 Then
			lReturnValue = "Set Perimeter &Length To Use Default"
		Else
			lReturnValue = "Set Perimeter &Length To Use Default (also for all Surface Parts)"
		End If
		GetMenuItemTextPerimeterLengthSetToDefault = lReturnValue
	End Function


	Public Function GetMenuItemTextPerimeterLengthSetToDefault(ByVal pSurface As clsSurface, ByVal pFace As clsFace, ByVal pSurfacePart As clsSurfacePart) As String

        Dim lReturnValue As String = ""
        lReturnValue = "Set Perimeter &Length To Use Default"
        GetMenuItemTextPerimeterLengthSetToDefault = lReturnValue
    End Function

End Module
