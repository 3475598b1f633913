' Stores values under a pair of keys by nesting one inner dictionary per first key inside an outer
' dictionary. Add creates the inner dictionary the first time a first key is used, and the
' indexers read or write through the outer dictionary and then the inner one. ContainsKey checks
' the levels in order, so a missing first key never reaches the inner lookup. The counts come
' either from the outer level alone or from the sum of all inner levels.
Imports System.Collections.Generic

Namespace Collections
    Public Class DictionaryTwoKeys(Of TKeyOne, TKeyTwo, TValue)
        Private _myDictionary As Dictionary(Of TKeyOne, Dictionary(Of TKeyTwo, TValue))

        Public Sub New()
            _myDictionary = New Dictionary(Of TKeyOne, Dictionary(Of TKeyTwo, TValue))
        End Sub


        Default Public Property Item(Byval keyOne As TKeyOne) As Dictionary(Of TKeyTwo, TValue)
            Get
                Return _myDictionary.Item(keyOne)
            End Get
            Set(Value As Dictionary(Of TKeyTwo, TValue))
                _myDictionary.Item(keyOne) = Value
            End Set
        End Property

        ''' <summary>
        ''' Get throws KeyNotFoundException if either key is missing; Set needs keyOne to exist
        ''' already, but adds or replaces keyTwo in that key's inner dictionary.
        ''' </summary>
        Default Public Property Item(Byval keyOne As TKeyOne, Byval keyTwo As TKeyTwo) As TValue
            Get
                Return _myDictionary.Item(keyOne).Item(keyTwo)
            End Get
            Set(Value As TValue)
                _myDictionary.Item(keyOne).Item(keyTwo) = Value
            End Set
        End Property

        Public Sub Add(Byval keyOne As TKeyOne, Byval keyTwo As TKeyTwo, Byval value As TValue)
            If Not(_myDictionary.ContainsKey(keyOne)) Then
                _myDictionary.Add(keyOne, New Dictionary(Of TKeyTwo, TValue))
            End If

            ' A duplicate keyTwo under the same keyOne makes Dictionary.Add throw
            ' ArgumentException.
            _myDictionary(keyOne).Add(keyTwo, value)
        End Sub

        Public Function ContainsKey(Byval keyOne As TKeyOne) As Boolean
            If Not(_myDictionary.ContainsKey(keyOne)) Then
                Return False
            End If

            Return True
        End Function

        Public Function ContainsKey(Byval keyOne As TKeyOne, Byval keyTwo As TKeyTwo) As Boolean
            If Not(_myDictionary.ContainsKey(keyOne)) Then
                Return False
            ElseIf Not(_myDictionary(keyOne).ContainsKey(keyTwo)) Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Adds up the inner counts: two first keys holding 3 and 2 entries give 5, while CountOne
        ''' gives 2.
        ''' </summary>
        Public Function CountAll() As Integer
            Dim cnt As Integer = 0
            For Each keyOne As TKeyOne In _myDictionary.Keys
                Dim dic As Dictionary(Of TKeyTwo, TValue) = _myDictionary(keyOne)

                cnt += dic.Count
            Next

            Return cnt
        End Function

        Public Function CountOne() As Integer
            Return _myDictionary.Count
        End Function
    End Class
End Namespace
