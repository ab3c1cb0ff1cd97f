' Small string helpers and an XML lookup that return a neutral result, such as an empty string,
' True or 0, for Nothing, empty or out-of-range input instead of raising an error. Character
' checks use the legacy InStr and Mid functions with 1-based positions.
Option Explicit On
Option Strict On

Imports System.Xml

Public Module basGlobalToolsM

    ''' <summary>
    ''' Converts Nothing to an empty string; any other value, including "", comes back unchanged.
    ''' </summary>
    Function HandleStringIsNothing(ByVal pString As String) As String
        HandleStringIsNothing = CType(IIf(Not (pString Is Nothing), pString, ""), String)
    End Function

    ''' <summary>
    ''' Case-insensitive test through CompareMethod.Text. An empty pStr gives True. For example,
    ''' "ab" against "BCA" is True, while "az" against "BCA" stops at "z" and returns False.
    ''' </summary>
    Public Function AllCharsInStringExistInOtherString(ByVal pStr As String, pSearchStr As String) As Boolean
        Dim i As Integer
        Dim bR As Boolean

        bR = True

        If Len(pStr) > 0 Then

            For i = 1 To Len(pStr)

                If InStr(1, pSearchStr, Mid(pStr, i, 1), CompareMethod.Text) = 0 Then
                    bR = False

                    Exit For

                End If

            Next

        End If

        AllCharsInStringExistInOtherString = bR
    End Function


    ''' <summary>
    ''' Case is ignored by upper-casing both sides before a binary compare. An empty pStr gives
    ''' True. For example, "xq" against "abcQ" returns False because "Q" matches.
    ''' </summary>
    Public Function NoCharInStringExistInOtherString(ByVal pStr As String, pSearchStr As String) As Boolean
        Dim i As Integer
        Dim bR As Boolean

        bR = True

        If Len(pStr) > 0 Then

            For i = 1 To Len(pStr)

                If InStr(1, UCase(pSearchStr), UCase(Mid(pStr, i, 1)), CompareMethod.Binary) <> 0 Then
                    bR = False

                    Exit For

                End If

            Next

        End If

        NoCharInStringExistInOtherString = bR
    End Function
    ''' <summary>
    ''' The next search starts one past the start of each match, so overlapping matches count: "aa"
    ''' in "aaa" gives 2.
    ''' </summary>
    Public Function CountStringInString(ByVal pChr As String, ByVal pSearchStr As String) As Long
        'Returns the number of times pChr is contained in pSearchStr
        Dim Counter, aStart As Integer
        Counter = 0
        aStart = 1

        While InStr(aStart, pSearchStr, pChr) > 0
            aStart = InStr(aStart, pSearchStr, pChr) + 1
            Counter = Counter + 1
        End While

        CountStringInString = Counter
    End Function

    ''' <summary>
    ''' Only letters are changed, and Char.ToUpper follows the current culture. Nothing or "" gives
    ''' "", and "a1b" gives "A1B".
    ''' </summary>
    Public Function ConvertLettersToUpperCaseInString(ByVal pString As String) As String
        Dim c As Char
        Dim sb As System.Text.StringBuilder
        Dim aString As String

        aString = ""

        If (Not (pString Is Nothing)) Then
            If (Not pString = "") Then
                sb = New System.Text.StringBuilder

                'Loop through input characters.
                For i As Integer = 0 To pString.Length - 1

                    c = pString(i)
                    If (Char.IsLetter(c)) Then
                        c = Char.ToUpper(c)
                    End If

                    'Append the char.
                    sb.Append(c)
                Next

                'Convert to string.
                aString = sb.ToString()
            End If
        End If

        ConvertLettersToUpperCaseInString = aString
    End Function

    ''' <summary>
    ''' Returns "" when the array is Nothing, the index is outside 0 to Length-1, or the element is
    ''' Nothing.
    ''' </summary>
    Public Function SafeGetStringFromArray(pStringArr() As String, pIndex As Integer) As String
        Dim [aS] As String = ""

        If (Not IsNothing(pStringArr)) Then
            If pIndex >= 0 And pIndex < pStringArr.Length Then
                [aS] = HandleStringIsNothing(pStringArr(pIndex))
            End If
        End If

        Return [aS]
    End Function

    ''' <summary>
    ''' Returns the InnerText of the first node the XPath selects, or "" when the document is
    ''' Nothing or nothing matches. A malformed XPath still throws from SelectSingleNode.
    ''' </summary>
    Public Function XmlGetNodeValueString(pXmlDoc As XmlDocument, pXpath As String) As String
        Dim aNode As XmlNode
        Dim [aS] As String = ""

        If Not (pXmlDoc Is Nothing) Then
            aNode = pXmlDoc.SelectSingleNode(pXpath)

            If Not IsNothing(aNode) Then
                [aS] = aNode.InnerText
            End If
        End If

        Return ([aS])
    End Function

End Module
