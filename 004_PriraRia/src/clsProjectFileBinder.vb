''' <summary>
''' Binds the types a project file holds when it is opened: the program's own, and the framework
''' types that Save writes. A file naming any other type is refused with a SerializationException,
''' so no object of that type is made.
''' </summary>
Friend Class clsProjectFileBinder
    Inherits System.Runtime.Serialization.SerializationBinder

    Private Shared ReadOnly m_FrameworkTypes As Type() = {GetType(Boolean), GetType(Integer), GetType(Long), GetType(Single), GetType(Double), GetType(Date), GetType(ArrayList), GetType(PointF), GetType(TreeNode)}

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        Dim sAssembly As String = New System.Reflection.AssemblyName(assemblyName).Name
        If sAssembly = GetType(clsProjectFileBinder).Assembly.GetName().Name Then
            Return Nothing
        End If
        For Each t As Type In m_FrameworkTypes
            If t.FullName = typeName AndAlso t.Assembly.GetName().Name = sAssembly Then
                Return t
            End If
        Next
        Throw New System.Runtime.Serialization.SerializationException("A project file does not hold the type " & typeName & " (" & assemblyName & ").")
    End Function

End Class
