Option Explicit On

Imports System.Collections.Generic
Imports System.Collections.ObjectModel

''' <summary>
''' Basis-Klasse für alle KeyedCollections
''' </summary>
''' <remarks>
''' Signatur der neuen Klasse:
''' <code>Public Class &lt;Name> : Inherits KeyedCollection(Of &lt;TKey>, &lt;TItem>)
''' </code>
''' </remarks>
Public MustInherit Class KeyedCollection(Of TKey, TItem) : Inherits System.Collections.ObjectModel.KeyedCollection(Of TKey, TItem)
    Implements ICloneable


#Region " Abstract Methods "

    ''' <summary>
    ''' Erzeugt ein neues <see cref="KeyedCollection(Of TKey,TItem)">KeyedCollection</see>-Objekt
    ''' </summary>
    ''' <remarks>
    ''' Implementierung in der Folge-Klasse:
    ''' <code>
    '''    Protected Overrides Function CreateNew() As KeyedCollection(Of TKey,TItem)
    '''      Return New &lt;New Class>()
    '''    End Function
    ''' </code>
    ''' </remarks>
    Protected MustOverride Function CreateNew() As KeyedCollection(Of TKey, TItem)

#End Region

    ''' <summary>
    ''' Only derived classes can construct this; they also supply CreateNew, which every result of
    ''' Clone, Filter and Sort is built from.
    ''' </summary>
    Protected Sub New()
    End Sub

#Region " ICloneable "

    Public Function Clone() As Object Implements ICloneable.Clone
        ' Items are added as they are, not cloned, so reference-type items are shared between this
        ' collection and the copy.
        Dim newCol As KeyedCollection(Of TKey, TItem) = CreateNew()
        Dim itm As TItem
        For Each itm In Items
            newCol.Add(itm)
        Next
        Return newCol
    End Function

#End Region

#Region " Filter, Sort "

    ''' <summary>
    ''' Gibt das gefilterte Objekt zurück
    ''' </summary>
    ''' <param name="match">Übergabefunktion (optional)</param>
    ''' <returns>Zeiger auf das neue Object</returns>
    ''' <remarks>
    ''' Wird "match" nicht angegeben (<c>Nothing</c>), enthält das Ergebnis
    ''' alle Elemente. Die Suchfunktion "match" muß dann folgende Signatur haben:<br/>
    ''' <i>Friend Function FindSilesia(ByVal o As TItem) As Boolean</i><br/>
    ''' Die Übergabefunktion "FindSilesia" wird als Parameter "match" angegeben.<br/>
    ''' In ihr wird der Parameter "o" mit den gewünschten Eigenschaften verglichen
    ''' und das Ergebnis als Funktionswert zurückgegeben.
    ''' </remarks>
    Public Function Filter(ByVal match As Predicate(Of TItem)) As KeyedCollection(Of TKey, TItem)
        Dim col As KeyedCollection(Of TKey, TItem)
        col = CreateNew()

        Dim itm As TItem
        For Each itm In Items
            ' A match of Nothing keeps every item.
            If match Is Nothing OrElse match(itm) Then col.Add(itm)
        Next

        Return col
    End Function

    ''' <summary>
    ''' Gibt das gefilterte Objekt zurück
    ''' </summary>
    ''' <param name="propName">Name der Eigenschaft, die verglichen wird</param>
    ''' <param name="propValue">Gesuchter Wert</param>
    ''' <returns>Zeiger auf das neue Object</returns>
    ''' <remarks>
    ''' Die Suche ist immer case-insensitive
    ''' </remarks>
    Public Function Filter(ByVal propName As String, _
                            ByVal propValue As Object) As KeyedCollection(Of TKey, TItem)
        Return Filter(propName, CompareOperator.Equal, propValue)
    End Function

    ''' <summary>
    ''' Gibt das gefilterte Objekt zurück
    ''' </summary>
    ''' <param name="propName">Name der Eigenschaft, die verglichen wird</param>
    ''' <param name="comparison">Vergleichsoperator</param>
    ''' <param name="propValue">Gesuchter Wert, vereinbart mit "propName" und "comparison"</param>
    ''' <returns>Zeiger auf das neue Objekt</returns>
    Public Function Filter(ByVal propName As String, _
                                ByVal comparison As CompareOperator, _
                                ByVal propValue As Object) As KeyedCollection(Of TKey, TItem)
        Dim propVal As Object
        Dim col As KeyedCollection(Of TKey, TItem)
        col = CreateNew()

        Dim comparer As UniversalComparer
        comparer = New UniversalComparer(GetType(TItem), propName)

        Dim itm As TItem
        For Each itm In Items
            ' The property is looked up once per item, so an unknown name throws only when there
            ' is at least one item; an empty collection gives an empty result.
            propVal = GetPropValue(itm, propName)

            Select Case comparison
                Case CompareOperator.Equal
                    If comparer.Compare(propVal, propValue) = 0 Then
                        col.Add(itm)
                    End If

                Case CompareOperator.NotEqual
                    If comparer.Compare(propVal, propValue) <> 0 Then
                        col.Add(itm)
                    End If

                Case CompareOperator.LessThan
                    If comparer.Compare(propVal, propValue) < 0 Then
                        col.Add(itm)
                    End If

                Case CompareOperator.LessThanOrEqual
                    If TypeOf (propVal) Is String Then
                        ' For a string value only the first Len(propValue) characters are
                        ' compared: with "ABC", the value "ABCDEF" is compared as "ABC".
                        propVal = Left$(CType(propVal, String), Len(propValue))
                    End If
                    If comparer.Compare(propVal, propValue) <= 0 Then
                        col.Add(itm)
                    End If

                Case CompareOperator.GreaterThan
                    ' The same prefix cut, but only when the search value is not empty: with "AB",
                    ' the value "ABZ" is compared as "AB" and so does not count as greater.
                    If TypeOf (propVal) Is String AndAlso Len(propValue) > 0 Then
                        propVal = Left$(CType(propVal, String), Len(propValue))
                    End If
                    If comparer.Compare(propVal, propValue) > 0 Then
                        col.Add(itm)
                    End If

                Case CompareOperator.GreaterThanOrEqual
                    If comparer.Compare(propVal, propValue) >= 0 Then
                        col.Add(itm)
                    End If

                Case CompareOperator.StartsWith
                    ' CStr(Nothing) gives an empty string, which every value starts and ends with.
                    ' A property value of Nothing throws on ToString here and in the other text
                    ' cases.
                    If propVal.ToString.StartsWith( _
                                CStr(propValue), StringComparison.CurrentCultureIgnoreCase) Then
                        col.Add(itm)
                    End If

                Case CompareOperator.EndsWith
                    If propVal.ToString.EndsWith( _
                                CStr(propValue), StringComparison.CurrentCultureIgnoreCase) Then
                        col.Add(itm)
                    End If

                Case CompareOperator.Contains
                    ' Both sides are upper-cased with the invariant culture, whereas StartsWith
                    ' and EndsWith use the current culture. propValue must not be Nothing here.
                    If propVal.ToString.ToUpperInvariant.Contains(propValue.ToString.ToUpperInvariant) Then
                        col.Add(itm)
                    End If

                Case CompareOperator.Matches
                    ' propValue is a regular expression pattern. An invalid pattern throws
                    ' ArgumentException, and an empty one matches every item.
                    If System.Text.RegularExpressions.Regex.IsMatch( _
                                propVal.ToString, CStr(propValue), Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                        col.Add(itm)
                    End If
            End Select
        Next

        Return col
    End Function

    ''' <summary>
    ''' Liefert eine DistinctList aller Datensätze je nach Eigenschaftswert
    ''' </summary>
    ''' <param name="propName">Name der Eigenschaft</param>
    ''' <returns>Liste der im Datenobjekt gefundenen Werte</returns>
    ''' <remarks>
    ''' Zeigt jede im Datenbestand vorkommende Ausprägung der Merkmals (<c>propName</c>)
    ''' nur ein Mal an.
    ''' </remarks>
    Public Function Distinct(ByVal propName As String) As Generic.SortedList(Of Object, TItem)
        Return Distinct(propName, Nothing)
    End Function

    ''' <summary>
    ''' Liefert eine DistinctList aller Datensätze je nach Eigenschaftswert
    ''' </summary>
    ''' <param name="propName">Name der Eigenschaft</param>
    ''' <param name="match">Suchfunktion</param>
    ''' <returns>Liste der im Datenobjekt gefundenen Werte</returns>
    ''' <remarks>
    ''' Zeigt jeden Wert der Merkmals "propName" der mit "match" qualifiziert wird
    ''' nur ein Mal an.
    ''' </remarks>
    Public Function Distinct(ByVal propName As String, _
                             ByVal match As Predicate(Of TItem)) As Generic.SortedList(Of Object, TItem)

        Dim lst As Generic.SortedList(Of Object, TItem)
        lst = New Generic.SortedList(Of Object, TItem)

        Dim propVal As Object
        Dim itm As TItem
        For Each itm In Items
            If match Is Nothing OrElse match(itm) Then
                propVal = GetPropValue(itm, propName)
                ' Only the first item for each value is kept. Keys are ordered by the default
                ' comparer, so all values must be comparable with each other and none may be
                ' Nothing.
                If Not lst.ContainsKey(propVal) Then
                    lst.Add(propVal, itm)
                End If
            End If
        Next

        Return lst
    End Function

    ''' <summary>
    ''' Liefert eine sortierte Collection, je nach Eigenschaftswert
    ''' </summary>
    ''' <param name="keys">Sortierreihenfolge als Property, durch Kommata geteilt</param>
    ''' <returns>Sortierte Collection von Datenobjekten</returns>
    ''' <remarks>
    ''' Die Parameter-Angaben (<c>keys</c>) können nach folgendem Muster angegeben werden:
    ''' <code>
    ''' propA,/propB,propC,//propD
    ''' </code>
    ''' "/" kehrt die Sortierreihenfolge für die zugehörige Eigenschaft um.
    ''' </remarks>
    Public Function Sort(ByVal keys As String) As KeyedCollection(Of TKey, TItem)

        ' Nothing also equals "" in Visual Basic, so both return an unsorted copy.
        If keys = "" Then Return CType(Clone(), KeyedCollection(Of TKey, TItem))

        Dim arr() As TItem
        ' With no items the upper bound is -1, which gives an empty array.
        ReDim arr(Items.Count - 1)

        Items.CopyTo(arr, 0)

        Dim cmp As UniversalComparer
        cmp = New UniversalComparer(GetType(TItem), keys)
        ' Array.Sort is not stable, so items the comparer rates equal may change their order.
        Array.Sort(arr, cmp)

        Dim col As KeyedCollection(Of TKey, TItem)
        col = CreateNew()

        Dim o As TItem
        For Each o In arr
            col.Add(o)
        Next

        Return col
    End Function

    Private Shared Function GetPropValue(ByVal obj As TItem, ByVal propName As String) As Object
        Dim info As Reflection.PropertyInfo
        info = GetType(TItem).GetProperty(propName, _
               Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
        ' Case is ignored and only public instance properties are found. Two properties differing
        ' only in case make GetProperty throw an AmbiguousMatchException.
        If info Is Nothing Then _
                Throw New ArgumentException( _
                            String.Format("Property '{0}' was not recognized.", propName))
        Return info.GetValue(obj, Nothing)
    End Function

#End Region

End Class
