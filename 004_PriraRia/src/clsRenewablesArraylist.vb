' Keeps a list of renewable-source objects (clsSES, clsWindGen, clsPVS) and gives it bulk cleanup,
' binary save and load, and deep copying. Serialize writes the element count and then lets each
' element write itself. Each Deserialize method reads that count back and rebuilds that many
' elements of a single type. The caller must therefore pick the Deserialize method matching what
' the stream holds. DeepClone copies each element by serializing it into a memory stream and
' reading it back into a new instance.
Imports System.Runtime.Serialization.Formatters.Binary

Public Class clsRenewablesArraylist
    Inherits ArrayList

    Public Sub New()
    End Sub

    Public Sub CleanUp()
        ' Dispatches on the runtime type; elements of any other type are left untouched.
        For theCount As Integer = 0 To Count - 1

            Dim theObject As Object
            theObject = Item(theCount)

            If TypeOf theObject Is clsSES Then
                CType(theObject, clsSES).CleanUp()
            ElseIf TypeOf theObject Is clsWindGen Then
                CType(theObject, clsWindGen).CleanUp()
            ElseIf TypeOf theObject Is clsPVS Then
                CType(theObject, clsPVS).CleanUp()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stream layout is the Integer count followed by each element's own data. Item returns Object,
    ''' so the Serialize call is resolved at run time on each element.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        formatter.Serialize(stream, Count)

        For theIndex As Integer = 0 To Count - 1

            Item(theIndex).Serialize(formatter, stream)

        Next

    End Sub

    Public Sub DeserializePVS(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        Dim theCount As Integer = CType(formatter.Deserialize(stream), Integer)

        ' Clear runs only after the count has been read, so a failed count read leaves the
        ' existing contents intact.
        Clear()

        ' A count of 0 leaves the list empty; otherwise every stored element is read as a clsPVS.
        For theIndex As Integer = 0 To theCount - 1

            Dim theNewPVS As clsPVS = New clsPVS
            theNewPVS.Deserialize(formatter, stream)

            Add(theNewPVS)

        Next

    End Sub

    Public Sub DeserializeSES(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        Dim theCount As Integer = CType(formatter.Deserialize(stream), Integer)

        Clear()

        ' Same count-then-elements layout as DeserializePVS, but every element is built as a
        ' clsSES.
        For theIndex As Integer = 0 To theCount - 1

            Dim theNewSES As clsSES = New clsSES
            theNewSES.Deserialize(formatter, stream)

            Add(theNewSES)

        Next

    End Sub

    Public Sub DeserializeWindGen(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        Dim theCount As Integer = CType(formatter.Deserialize(stream), Integer)

        Clear()

        ' Every element is read as a clsWindGen; the stream must hold only that type after the
        ' count.
        For theIndex As Integer = 0 To theCount - 1

            Dim theNewWindGen As clsWindGen = New clsWindGen
            theNewWindGen.Deserialize(formatter, stream)

            Add(theNewWindGen)

        Next

    End Sub

    Public Function DeepClone() As clsRenewablesArraylist


        Dim newObj As New clsRenewablesArraylist
        Dim theObj As System.Object
        ' A fresh formatter and stream per element keep each copy's bytes separate.
        For Each theObj In Me

            Dim theFormatter As New BinaryFormatter
            Dim theStream As New System.IO.MemoryStream

            If TypeOf theObj Is clsSES Then
                CType(theObj, clsSES).Serialize(theFormatter, theStream)
                ' Rewinds to the start; without this, Deserialize would begin reading at the end
                ' of the bytes just written.
                theStream.Position = 0
                Dim theNewSES As clsSES = New clsSES
                theNewSES.Deserialize(theFormatter, theStream)
                newObj.Add(theNewSES)
            ElseIf TypeOf theObj Is clsWindGen Then
                CType(theObj, clsWindGen).Serialize(theFormatter, theStream)
                theStream.Position = 0
                Dim theNewWindGen As clsWindGen = New clsWindGen
                theNewWindGen.Deserialize(theFormatter, theStream)
                newObj.Add(theNewWindGen)
            ElseIf TypeOf theObj Is clsPVS Then
                CType(theObj, clsPVS).Serialize(theFormatter, theStream)
                theStream.Position = 0
                Dim theNewPVS As clsPVS = New clsPVS
                theNewPVS.Deserialize(theFormatter, theStream)
                newObj.Add(theNewPVS)
            Else
                ' Unrecognised objects are not copied; the clone shares the same reference.
                newObj.Add(theObj)
            End If

            theStream.Close()

        Next

        Return newObj
    End Function


End Class
