''' <summary>
''' Keeps an ordered, 1-based list of key/value pairs in a growable array. Add either appends a pair
''' or, for a key already present, folds the new value into the existing record according to the
''' summing, replace and grouping flags set beforehand, and a read-only flag blocks every mutator.
''' Keys and values are compared by instance when they are class instances (Nothing included) and by
''' value otherwise, through the shared IsObject and CompareKeys helpers. Lookups scan linearly from
''' a start position, del shifts later records down, and Durchschnitt and DelContainer build
''' intersection and difference on top of Find and del. A second class provides a counter that never
''' drops below zero, plus sets of break values that CleanUp releases.
''' </summary>
Public Class gGlobalContainerC
    Private Structure ContainerRec
        Dim key As Object  ' Schlüsselwort
        Dim value As Object  ' Inhalt
    End Structure
    ''' <summary>
    ''' Slot 0 is never used; records live at indices 1 through lNumberOfItems, and any slots above
    ''' that are spare capacity.
    ''' </summary>
    Private arrContainer() As ContainerRec
    ''' <summary>
    ''' Class_Initialize_Renamed turns summing and grouping on and replace and read-only off, so a
    ''' fresh container adds up values stored under equal keys.
    ''' </summary>
    Private fSumUp As Boolean
    Private fGroupByKey As Boolean
    Private fReadOnly As Boolean
    Private fReplaceIfExists As Boolean
    ''' <summary>
    ''' Count of used records; the array's upper bound is the capacity and is never below this
    ''' count.
    ''' </summary>
    Private lNumberOfItems As Integer

    ''' <summary>
    ''' With grouping on, the first record with a matching key absorbs the new value and no record
    ''' is added. A non-object value is added with + when fSumUp is set, so key "a" holding 3
    ''' followed by Add("a", 4) leaves 7. Otherwise the value replaces the old one only if
    ''' fReplaceIfExists is set and is dropped if not. Object values are never summed. With grouping
    ''' off, every call appends.
    ''' </summary>
    Public Sub Add(ByVal lKey As Object, ByVal lValue As Object)
        Dim fGroupFound As Boolean
        Dim i As Short
        Dim idx As Short

        ' When read-only, the call only writes a debug message and leaves the contents unchanged;
        ' the other mutators behave the same way.
        If fReadOnly = False Then
            If fGroupByKey = True Then
                fGroupFound = False
                For i = 1 To lNumberOfItems
                    ' A non-object key goes through CompareKeys; an object key only matches a
                    ' stored object key that is the same instance.
                    If Not IsObject(lKey) Then
                        If CompareKeys(arrContainer(i).key, lKey) Then
                            fGroupFound = True
                            idx = i
                            Exit For
                        End If
                    Else
                        If IsObject(arrContainer(i).key) Then
                            If arrContainer(i).key Is lKey Then
                                fGroupFound = True
                                idx = i
                                Exit For
                            End If
                        End If
                    End If
                Next i
            Else
                fGroupFound = False
            End If

            If fGroupFound Then
                If Not IsObject(lValue) Then
                    If fSumUp Then
                        arrContainer(idx).value = arrContainer(idx).value + lValue
                    Else
                        If fReplaceIfExists Then arrContainer(idx).value = lValue
                    End If
                Else
                    If fReplaceIfExists Then arrContainer(idx).value = lValue
                End If
            Else
                lNumberOfItems = lNumberOfItems + 1
                idx = lNumberOfItems
                ' Capacity grows from 0 to 4 on the first add and then doubles, so the fifth add
                ' raises the upper bound from 4 to 8 and the ninth from 8 to 16.
                If lNumberOfItems > UBound(arrContainer) Then
                    If UBound(arrContainer) = 0 Then
                        ReDim Preserve arrContainer(4)
                    Else
                        ReDim Preserve arrContainer(UBound(arrContainer) * 2)
                    End If
                End If
                If IsObject(lKey) Then
                    arrContainer(idx).key = lKey
                Else
                    arrContainer(idx).key = lKey
                End If
                If IsObject(lValue) Then
                    arrContainer(idx).value = lValue
                Else
                    arrContainer(idx).value = lValue
                End If
            End If
        Else
            debug_print("gGlobalContainerC:Add: Container is ReadOnly")
        End If
    End Sub ' Add


    ''' <summary>
    ''' Valid positions for the item accessors run from 1 to this count.
    ''' </summary>
    Public Function GetAnz() As Short
        GetAnz = lNumberOfItems
    End Function


    ''' <summary>
    ''' Overwrites key and value in place without any key comparison, so it can create duplicate
    ''' keys even when grouping is on; a position outside 1..count is ignored silently.
    ''' </summary>
    Public Sub SetItem(ByVal idx As Short, ByRef key As Object, ByRef lValue As Object)
        If fReadOnly = False Then
            If idx > 0 And idx <= lNumberOfItems Then
                If IsObject(arrContainer(idx).key) Then
                    arrContainer(idx).key = key
                Else
                    arrContainer(idx).key = key
                End If
                If IsObject(arrContainer(idx).value) Then
                    arrContainer(idx).value = lValue
                Else
                    arrContainer(idx).value = lValue
                End If
            End If
        Else
            debug_print("gGlobalContainerC:SetItem: Container is ReadOnly")
        End If
    End Sub


    ''' <summary>
    ''' Replaces only the value at a 1-based position; a position outside 1..count is ignored
    ''' silently.
    ''' </summary>
    Public Sub SetItemValue(ByVal idx As Short, ByRef lValue As Object)
        If fReadOnly = False Then
            If idx > 0 And idx <= lNumberOfItems Then
                If IsObject(arrContainer(idx).value) Then
                    arrContainer(idx).value = lValue
                Else
                    arrContainer(idx).value = lValue
                End If
            End If
        Else
            debug_print("gGlobalContainerC:SetItem: Container is ReadOnly")
        End If
    End Sub


    ''' <summary>
    ''' Each flag is read on every later Add, so changing one affects only later calls and never
    ''' recomputes records already stored.
    ''' </summary>
    Public Sub SetFSumUp(ByVal f As Boolean)
        fSumUp = f
    End Sub

    Public Sub SetFReadOnly(ByVal f As Boolean)
        fReadOnly = f
    End Sub


    Public Sub SetFGroupByKey(ByVal f As Boolean)
        fGroupByKey = f
    End Sub

    Public Sub SetFReplaceIfExists(ByRef f As Boolean)
        fReplaceIfExists = f
    End Sub

    ''' <summary>
    ''' Returns the key at a 1-based position, or Nothing when the position is outside 1..count.
    ''' </summary>
    Public Function GetItem(ByVal pIdx As Integer) As Object
        Dim key As Object = Nothing

        If pIdx > 0 And pIdx <= lNumberOfItems Then
            If IsObject(arrContainer(pIdx).key) Then
                key = arrContainer(pIdx).key
            Else
                key = arrContainer(pIdx).key
            End If
        End If
        GetItem = key
    End Function

    ''' <summary>
    ''' Returns the key and writes the value into pValue; when the position is out of range, pValue
    ''' keeps whatever the caller passed in.
    ''' </summary>
    Public Function GetItem(ByVal pIdx As Integer, ByRef pValue As Object) As Object
        Dim key As Object = Nothing

        If pIdx > 0 And pIdx <= lNumberOfItems Then
            If IsObject(arrContainer(pIdx).key) Then
                key = arrContainer(pIdx).key
            Else
                key = arrContainer(pIdx).key
            End If
            pValue = arrContainer(pIdx).value
        End If
        GetItem = key
    End Function

    Public Function GetItemValue(ByVal idx As Short) As Object
        Dim val As Object = Nothing

        If idx > 0 And idx <= lNumberOfItems Then
            If IsObject(arrContainer(idx).value) Then
                val = arrContainer(idx).value
            Else
                val = arrContainer(idx).value
            End If
        End If
        GetItemValue = val
    End Function

    ''' <summary>
    ''' Starts with an upper bound of 0, meaning no usable slot, which Add takes as the cue to
    ''' allocate four.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ReDim arrContainer(0)
        fSumUp = True
        fReadOnly = False
        fGroupByKey = True
        fReplaceIfExists = False
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Feeds every pair of cont through this container's own Add, so this container's flags decide
    ''' merging. With default flags, adding a container holding ("a", 2) to one holding ("a", 3)
    ''' leaves ("a", 5).
    ''' </summary>
    Public Sub AddContainer(ByVal cont As gGlobalContainerC)
        Dim idx As Short
        Dim key As Object = Nothing, val As Object = Nothing

        If Not fReadOnly Then
            For idx = 1 To cont.GetAnz
                If IsObject(cont.GetItem(idx, val)) Then
                    key = cont.GetItem(idx, val)
                Else
                    key = cont.GetItem(idx, val)
                End If
                Add(key, val)
            Next idx
        Else
            debug_print("gGlobalContainerC:AddContainer: Container is ReadOnly")
        End If
    End Sub

    ''' <summary>
    ''' Object keys match only the same instance, including Nothing against Nothing. Two non-object
    ''' keys match when the late-bound = says so, and a conversion failure, such as comparing a
    ''' non-numeric string with a number, counts as no match. A non-object key never matches an
    ''' object key.
    ''' </summary>
    Private Function CompareKeys(ByRef key1 As Object, ByRef key2 As Object) As Boolean
        If IsObject(key1) Then
            If key1 Is key2 Then
                CompareKeys = True
                Exit Function
            End If
        Else
            If Not IsObject(key2) Then
                Try
                    If key1 = key2 Then
                        CompareKeys = True
                        Exit Function
                    End If
                Catch ex As InvalidCastException
                End Try
            End If
        End If
        CompareKeys = False
    End Function

    ''' <summary>
    ''' Returns whether a matching key exists at or after pStartPos, which defaults to 1. The stored
    ''' value is copied into value only when the caller passes a non-Nothing placeholder, because a
    ''' Nothing argument is taken to mean no value is wanted.
    ''' </summary>
    Public Function Find(ByRef key As Object, Optional ByRef value As Object = Nothing, Optional ByRef pStartPos As Object = Nothing) As Boolean
        Dim idx As Short
        Dim fFound As Boolean
        Dim lStartPos As Short

        ' fFound = Find(Key, Val, StartPos)
        ' Sucht in der Container ab StartPos nach Key und gibt den ersten Treffer
        ' als Fundposition aus. Sows wird Val mit dem gefundenen Inhalt ausgegeben,
        ' sofern Val bei anruf nicht Nothing ist.
        ' Wird nichts gefunden, gibt die Funktion False zurück.

        fFound = False
        If IsNothing(pStartPos) Then
            lStartPos = 1
        Else
            lStartPos = pStartPos
        End If
        With Me
            For idx = lStartPos To GetAnz()
                If CompareKeys(arrContainer(idx).key, key) Then
                    fFound = True
                    If Not IsNothing(value) Then
                        If IsObject(arrContainer(idx).value) Then
                            value = arrContainer(idx).value
                        Else
                            value = arrContainer(idx).value
                        End If
                    End If
                    Exit For
                End If
            Next
        End With
        Find = fFound
    End Function

    ''' <summary>
    ''' Returns the 1-based index of the first matching key at or after pStartPos, or -1 when there
    ''' is none; del depends on that -1.
    ''' </summary>
    Public Function FindKey(ByVal key As Object, Optional ByRef pStartPos As Object = Nothing) As Integer
        Dim idx As Short
        Dim lStartPos As Short
        Dim lIdxGefunden As Integer

        If IsNothing(pStartPos) Then
            lStartPos = 1
        Else
            lStartPos = pStartPos
        End If
        lIdxGefunden = -1
        With Me
            For idx = lStartPos To GetAnz()
                If CompareKeys(arrContainer(idx).key, key) Then
                    lIdxGefunden = idx
                    Exit For
                End If
            Next
        End With
        FindKey = lIdxGefunden
    End Function

    ''' <summary>
    ''' Object values are matched by instance and all others with =, which is not wrapped in a Try
    ''' here, so a failing conversion reaches the caller.
    ''' </summary>
    Public Function FindValue(ByVal value As Object, Optional ByRef pStartPos As Object = Nothing) As Integer
        Dim idx As Integer
        Dim lStartPos As Integer
        Dim lIdxGefunden As Integer

        If IsNothing(pStartPos) Then
            lStartPos = 1
        Else
            lStartPos = pStartPos
        End If
        lIdxGefunden = -1
        For idx = lStartPos To GetAnz()
            If IsObject(arrContainer(idx).value) Then
                If arrContainer(idx).value Is value Then
                    lIdxGefunden = idx
                    Exit For
                End If
            Else
                If arrContainer(idx).value = value Then
                    lIdxGefunden = idx
                    Exit For
                End If
            End If
        Next idx
        FindValue = lIdxGefunden
    End Function

    ''' <summary>
    ''' Removes only the first record with the key, moving each later record down one slot, and
    ''' returns False when the key is absent or the container is read-only.
    ''' </summary>
    Public Function del(ByVal key As Object) As Boolean
        Dim idx As Short

        If fReadOnly = False Then
            With Me
                idx = .FindKey(key)
                If idx <> -1 Then
                    For idx = idx To GetAnz() - 1
                        arrContainer(idx) = arrContainer(idx + 1)
                    Next
                    lNumberOfItems = lNumberOfItems - 1
                    del = True
                Else
                    del = False
                    Exit Function
                End If
            End With
        Else
            debug_print("gGlobalContainerC:Del: Container is ReadOnly")
            del = False
        End If
    End Function

    ''' <summary>
    ''' Keeps the flag settings and resets only records and capacity, so the next Add allocates four
    ''' slots again.
    ''' </summary>
    Public Sub Clear()
        ReDim Preserve arrContainer(0)
        lNumberOfItems = 0
    End Sub

    ''' <summary>
    ''' Keeps only records whose key also appears in cont; for example, keys a, b, c intersected
    ''' with b, d leave b.
    ''' </summary>
    Public Sub Durchschnitt(ByVal cont As gGlobalContainerC)
        Dim idx As Short

        If fReadOnly = False Then
            ' Walking from the end means that when del removes the current record, its shifting
            ' moves only records already visited.
            For idx = lNumberOfItems To 1 Step -1
                With cont
                    If Not .Find(arrContainer(idx).key) Then
                        del(arrContainer(idx).key)
                    End If
                End With
            Next idx
        Else
            debug_print("gGlobalContainerC:Durchschnitt: Container is ReadOnly")
        End If
    End Sub

    ''' <summary>
    ''' Removes from this container every key that cont also holds; for example, a, b, c minus b, d
    ''' leaves a, c.
    ''' </summary>
    Public Sub DelContainer(ByVal cont As gGlobalContainerC)
        Dim idx As Short

        If fReadOnly = False Then
            Dim contHlp As New gGlobalContainerC
            ' With grouping off, the copy keeps one record per original record, duplicates
            ' included and unsummed, so each duplicate key gets its own del call below.
            contHlp.SetFGroupByKey(False)

            contHlp.AddContainer(Me)
            contHlp.Durchschnitt(cont)
            For idx = 1 To contHlp.GetAnz()
                del(contHlp.GetItem(idx))
            Next idx
        Else
            debug_print("gGlobalContainerC:Durchschnitt: Container is ReadOnly")
        End If
    End Sub


    ''' <summary>
    ''' True for anything that is neither a value type nor a string, Nothing included; for example,
    ''' 5 and "x" give False, while a class instance or Nothing gives True.
    ''' </summary>
    Private Function IsObject(ByRef pVal As Object) As Boolean
        IsObject = Not (TypeOf pVal Is ValueType Or TypeOf pVal Is String)
    End Function
End Class


''' <summary>
''' Counts up without limit and down no further than zero, so Down at 0 leaves the value at 0 and
''' IsZero True.
''' </summary>
Public Class gGlobalCounterC

    Private _value As Long
    Private _upBreakValues As Hashtable
    Private _downBreakValues As Hashtable


    Public Sub New()
        _value = 0
        _upBreakValues = New Hashtable
        _downBreakValues = New Hashtable
    End Sub

    Public Sub Up()
        _value = _value + 1
    End Sub

    Public Sub Down()
        If _value > 0 Then
            _value = _value - 1
        End If
    End Sub

    Public ReadOnly Property IsZero() As Boolean
        Get
            Dim bReturn As Boolean = False

            bReturn = _value = 0
            IsZero = bReturn
        End Get
    End Property

    Public ReadOnly Property Value() As Long
        Get
            Value = _value
        End Get
    End Property

    ''' <summary>
    ''' Break values are stored as hashtable keys with an empty string as the placeholder value, and
    ''' adding an existing one again is ignored.
    ''' </summary>
    Public Sub AddUpBreakValue(ByVal pValue As Long)
        If _upBreakValues.ContainsKey(pValue) = False Then
            _upBreakValues.Add(pValue, "")
        End If
    End Sub

    Public Sub AddDownBreakValue(ByVal pValue As Long)
        If _downBreakValues.ContainsKey(pValue) = False Then
            _downBreakValues.Add(pValue, "")
        End If
    End Sub

    ''' <summary>
    ''' Clears and drops both tables, after which the Add...BreakValue methods have no table to add
    ''' to, so CleanUp must come after any use of break values.
    ''' </summary>
    Public Sub CleanUp()
        If _upBreakValues Is Nothing = False Then
            _upBreakValues.Clear()
        End If
        _upBreakValues = Nothing
        If _downBreakValues Is Nothing = False Then
            _downBreakValues.Clear()
        End If
        _downBreakValues = Nothing
    End Sub

End Class
