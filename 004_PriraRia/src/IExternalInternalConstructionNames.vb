''' <summary>
''' A whole surface or a surface part: the names of the external and internal constructions it
''' uses, edited together in frmEditType. Name is the text shown for it ("Surface", "Part n").
''' </summary>
Public Interface IExternalInternalConstructionNames
    Property ExternalConstructionName() As String
    Property InternalConstructionName() As String
    ReadOnly Property Name() As String
End Interface
