''' <summary>
''' Numeric helpers: powers of ten built by repeated multiplying or dividing, rounding a value up to
''' a power of ten, 2D and 3D distances, three-way min and max, permutation listing, and a parity
''' test. GetPermutations resets the module-level fields m_Permutations and m_NumValues, then lets
''' the recursive EnumerateValues fill them through the m_Used and m_CurrentSolution arrays.
''' </summary>
Module basMaths

#Region " Constants "

''' <summary>
''' 180/π and π/180, for converting angles between radians and degrees.
''' </summary>
Public Const RadiansToDegrees As Double = 57.29577951308232
Public Const DegreesToRadians As Double = 0.017453292519943295

#End Region

#Region " Public Functions "

#Region " Exponential & Power Functions "

Public Function PowerOf10AsDecimal(ByVal pExponent As Long) As Decimal
   Dim dcReturner As Decimal = 1
   Dim i As Integer

   ' The loop runs once per unit of |exponent|: positive exponents multiply, negative ones divide,
   ' and zero returns 1. For example, -2 gives 1/10/10 = 0.01.
   For i = 1 To Math.Abs(pExponent)
      dcReturner = IIf(pExponent > 0, dcReturner * 10, dcReturner / 10)
   Next i
   PowerOf10AsDecimal = dcReturner
End Function

Public Function PowerOf10AsLong(ByVal pExponent As Long) As Long
   Dim lReturner As Long = 1
   Dim i As Integer

   For i = 1 To Math.Abs(pExponent)
      ' Each quotient is converted back to Long, so any negative exponent yields 0 (1/10 = 0.1
      ' rounds to 0).
      lReturner = IIf(pExponent > 0, lReturner * 10, lReturner / 10)
   Next i
   PowerOf10AsLong = lReturner
End Function

Public Function PowerOf10AsInteger(ByVal pExponent As Integer) As Integer
   Dim iReturner As Integer = 1
   Dim i As Integer

   For i = 1 To Math.Abs(pExponent)
      iReturner = IIf(pExponent > 0, iReturner * 10, iReturner / 10)
   Next i
   PowerOf10AsInteger = iReturner
End Function

Public Function PowerOf10AsSingle(ByVal pExponent As Single) As Single
   Dim sngReturner As Single = 1
   Dim i As Single

   ' A fractional exponent is effectively truncated by the loop bounds: for 2.5 the loop runs for
   ' i = 1 and 2, giving 100.
   For i = 1 To Math.Abs(pExponent)
      sngReturner = IIf(pExponent > 0, sngReturner * 10, sngReturner / 10)
   Next i
   PowerOf10AsSingle = sngReturner
End Function

Public Function PowerOf10AsDouble(ByVal pExponent As Double) As Double
   Dim dReturner As Double = 1
   Dim i As Double

   For i = 1 To Math.Abs(pExponent)
      dReturner = IIf(pExponent > 0, dReturner * 10, dReturner / 10)
   Next i
   PowerOf10AsDouble = dReturner
End Function

Public Function FindNextPowerOf10(ByVal Value As Single) As Single
   '========================================================================
   ' Returns the next power of 10 , which is greater than a given value.
   ' A return value of 0 means that the given value was too high.
   ' e.g. given value was 2345  -> returned value is 10000
   ' e.g. given value was 2     -> returned value is 10
   ' e.g. given value was 0.05  -> returned value is 0.1
   '========================================================================
   Dim i As Integer, fRes As Single
   ' Tries 10^i, then 1, then 10^-i for i = 1 to 6, and keeps the first candidate whose ratio to
   ' Value lies in [1,10). For 2345, i = 4 gives 10000/2345 ≈ 4.26. For 0.05, 0.1/0.05 = 2. An
   ' exact power such as 10 returns itself. Values outside about 10^-6 to 10^6, and zero or
   ' negative values, fall through to 0.
   If Value = 1 Then
      FindNextPowerOf10 = 1
   Else
      For i = 1 To 6
         fRes = Math.Pow(10, i) / Value
         If fRes < 10 And fRes >= 1 Then
            FindNextPowerOf10 = Math.Pow(10, i)
            Exit Function
         End If
         ' This test does not depend on i; it catches values in (0.1, 1] and returns 1 for them.
         fRes = 1 / Value
         If fRes < 10 And fRes >= 1 Then
            FindNextPowerOf10 = 1
            Exit Function
         End If
         fRes = Math.Pow(10, i * -1) / Value
         If fRes < 10 And fRes >= 1 Then
            FindNextPowerOf10 = Math.Pow(10, i * -1)
            Exit Function
         End If
      Next i
      FindNextPowerOf10 = 0
   End If
End Function

#End Region

#Region " Geometry Functions "

Public Function DistanceBetweenPoints(ByVal Point1 As System.Drawing.PointF, ByVal Point2 As System.Drawing.PointF) As Single
   '===============================================================
   ' Returns the distance between two 2D Points.
   '===============================================================
   Dim DeltaX As Single = Point2.X - Point1.X
   Dim DeltaY As Single = Point2.Y - Point1.Y
   ' Math.Sqrt returns a Double, which is narrowed to Single on return.
   DistanceBetweenPoints = Math.Sqrt(DeltaX * DeltaX + DeltaY * DeltaY)
End Function

Public Function DistanceBetween3DPoints(ByVal Point1 As cls3DCoord, ByVal Point2 As cls3DCoord) As Single
   '===============================================================
   ' Returns the distance between two 3D Points.
   '===============================================================
   Dim DeltaX As Single = Point2.X - Point1.X
   Dim DeltaY As Single = Point2.Y - Point1.Y
   Dim DeltaZ As Single = Point2.Z - Point1.Z
   DistanceBetween3DPoints = Math.Sqrt(DeltaX * DeltaX + DeltaY * DeltaY + DeltaZ * DeltaZ)
End Function

Public Function Max3Single(ByVal Value1 As Single, ByVal Value2 As Single, _
                           ByVal Value3 As Single) As Single
   Dim fRet As Single
   fRet = Math.Max(Value1, Value2)
   fRet = Math.Max(fRet, Value3)
   Max3Single = fRet
End Function

Public Function Min3Single(ByVal Value1 As Single, ByVal Value2 As Single, _
                           ByVal Value3 As Single) As Single
   Dim fRet As Single
   fRet = Math.Min(Value1, Value2)
   fRet = Math.Min(fRet, Value3)
   Min3Single = fRet
End Function

#End Region

#Region " Permutations "

''' <summary>
''' Returns an ArrayList of ArrayLists, each holding the values 1..n in a distinct order, generated
''' in lexicographic order. 6 gives 720 lists, and 0 gives one empty list.
''' </summary>
Public Function GetPermutations(ByVal iNumber As Integer) As ArrayList
   If iNumber > 6 Then
      Throw New Exception("Internal Error: Cannot calculate permutations for more than 6 values")
   End If
   m_Permutations = New ArrayList
   m_NumValues = iNumber
   EnumerateValues(1)
   GetPermutations = m_Permutations
End Function

Private m_Permutations As ArrayList
Private m_NumValues As Integer
''' <summary>
''' Integer slots used as Boolean flags (True is stored as -1); only indexes 1..m_NumValues are
''' read.
''' </summary>
Private m_Used() As Integer = New Integer(720) {}
Private m_CurrentSolution() As Integer = New Integer(720) {}

''' <summary>
''' Backtracking: each unused value is placed at position index, the next position is filled
''' recursively, then the value is unmarked so sibling branches can reuse it. For n = 3 this yields
''' 123, 132, 213, and so on.
''' </summary>
Private Sub EnumerateValues(ByVal index As Integer)
   Dim i As Integer
   If index > m_NumValues Then
      ' A fresh list copies the solution, because later branches overwrite m_CurrentSolution.
      Dim l As New ArrayList
      For i = 1 To m_NumValues
         l.Add(m_CurrentSolution(i))
      Next
      m_Permutations.Add(l)
      Exit Sub
   End If
   For i = 1 To m_NumValues
      If Not m_Used(i) Then
         m_Used(i) = True
         m_CurrentSolution(index) = i
         EnumerateValues(index + 1)
         m_Used(i) = False
      End If
   Next

End Sub

#End Region

#Region " Others "

Public Function IsEven(ByVal iValue As Integer) As Boolean
   ' Negative odd numbers give -1 Mod 2 = -1, so they also return False.
   IsEven = (iValue Mod 2 = 0)
End Function

#End Region

#End Region

End Module
