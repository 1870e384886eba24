Imports System
Imports System.Collections
Imports System.Reflection

'''<summary>
'''Sorting an Array of Objects with the UniversalComparer
''' 
'''Array.Sort(objects, New UniversalComparer(GetType(MyClass),"Date DESC,ID,Name"))
''' 
'''This will sort an array of objects of type MyClass. 
'''It will sort them on their Date property first (descending), then, in the case of equal Dates, 
'''on their ID property (their Name property in case of equal IDs and Dates).
''' 
'''MyClass can have Property objects and Field objects. 
'''A key may end in " desc", " text" (case-insensitive) or " binary" (case-sensitive).
'''</summary>
Public Class UniversalComparer
  Implements IComparer

  Private type As Type
  Private sortKeys() As SortKey

  Private Structure SortKey
    Public FieldInfo As FieldInfo
    Public PropertyInfo As PropertyInfo
    Public Descending As Boolean
    Public CaseInsensitive As Boolean
  End Structure

  ''' <summary>
  ''' Both flags are read only inside the constructor, so setting them afterwards, including
  ''' through an object initializer, does not change keys already built.
  ''' </summary>
  Public CaseSensitiveNames As Boolean = False
  Public CaseSensitiveStrings As Boolean = False

  Public Sub New(ByVal type As Type, ByVal sort As String)
    Dim propertyName As String
    Dim sortKeysAsString() As String = sort.Split(","c)
    ReDim sortKeys(sortKeysAsString.Length - 1)
    For i As Integer = 0 To sortKeysAsString.Length - 1
      propertyName = sortKeysAsString(i).Trim


      ' Suffixes are stripped in the order desc, text, binary, so desc must come last. "Name
      ' text desc" works, while "Name desc text" looks for a member named "Name desc".
      If propertyName.ToLower.EndsWith(" desc") Then
        sortKeys(i).Descending = True
        propertyName = propertyName.Substring(0, propertyName.Length - 5).TrimEnd()
      End If

      sortKeys(i).CaseInsensitive = Not CaseSensitiveStrings

      If propertyName.ToLower.EndsWith(" text") Then
        sortKeys(i).CaseInsensitive = True
        propertyName = propertyName.Substring(0, propertyName.Length - 5).TrimEnd()
      End If

      If propertyName.ToLower.EndsWith(" binary") Then
        sortKeys(i).CaseInsensitive = False
        propertyName = propertyName.Substring(0, propertyName.Length - 6).TrimEnd()
      End If

      Dim bindingFlags As BindingFlags
      bindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public
      If Not Me.CaseSensitiveNames Then bindingFlags = bindingFlags Or BindingFlags.IgnoreCase

      ' A public field wins over a property of the same name, and static members match too.
      sortKeys(i).FieldInfo = type.GetField(propertyName, bindingFlags)

      If sortKeys(i).FieldInfo Is Nothing Then
        sortKeys(i).PropertyInfo = type.GetProperty(propertyName, bindingFlags)
      End If

      ' The text option applies only to String members. Other types always compare through
      ' IComparable.
      If Not sortKeys(i).FieldInfo Is Nothing Then
        If sortKeys(i).FieldInfo.FieldType IsNot GetType(String) Then
          sortKeys(i).CaseInsensitive = False
        End If
      Else
        ' When neither a field nor a property matches, PropertyInfo is Nothing and this throws
        ' NullReferenceException.
        If sortKeys(i).PropertyInfo.PropertyType IsNot GetType(String) Then
          sortKeys(i).CaseInsensitive = False
        End If
      End If
    Next
  End Sub

  Public Function Compare(ByVal o1 As Object, ByVal o2 As Object) As Integer _
  Implements IComparer.Compare

    ' This check runs before any key is applied, so Nothing objects sort first even for a desc
    ' key.
    If o1 Is Nothing Then
      If o2 Is Nothing Then
        ' Both are Nothing
        Return 0
      Else
        ' Object1 is Nothing and Object2 isn't, so Object1 is less
        Return -1
      End If
    Else
      If o2 Is Nothing Then
        ' Object2 is Nothing and Object1 isn't, so Object1 is greater
        Return 1
      End If
    End If

    Dim compareResult As Integer

    Dim i As Integer
    For i = 0 To sortKeys.Length - 1
      Dim value1 As Object
      Dim value2 As Object

      ' If reading the member fails, the objects themselves are compared for this key.
      Try
        If Not sortKeys(i).FieldInfo Is Nothing Then
          value1 = sortKeys(i).FieldInfo.GetValue(o1)
          value2 = sortKeys(i).FieldInfo.GetValue(o2)
        Else
          value1 = sortKeys(i).PropertyInfo.GetValue(o1, Nothing)
          value2 = sortKeys(i).PropertyInfo.GetValue(o2, Nothing)
        End If
      Catch ex As Exception
        ' maybe o1 and/or o2 is not an object
        value1 = o1
        value2 = o2
      End Try

      If value1 Is Nothing And value2 Is Nothing Then
        ' Both a Nothing, so they are equal
        compareResult = 0
      ElseIf value1 Is Nothing Then
        ' Value1 is Nothing and Value2 isn't, so Value1 is less
        compareResult = -1
      ElseIf value2 Is Nothing Then
        ' Value2 is Nothing and Value1 isn't, so Value1 is greater
        compareResult = 1
      ElseIf Not sortKeys(i).CaseInsensitive Then
        ' Values must implement IComparable, or the cast throws InvalidCastException.
        compareResult = CType(value1, IComparable).CompareTo(value2)
      Else
        ' Compares the ToString forms ignoring case, using the current culture.
        compareResult = [String].Compare(value1.ToString(), value2.ToString(), True)
      End If

      ' The first key that differs decides. Desc flips only that key's result, including its
      ' Nothing ordering.
      If compareResult <> 0 Then
        If sortKeys(i).Descending Then
          Return -compareResult
        Else
          Return compareResult
        End If
      End If
    Next

    Return 0
  End Function
End Class
