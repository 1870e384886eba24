Imports System.Reflection

''' <summary>
''' API for converting <see cref="System.Enum"/>s  to other common .NET types.
''' </summary>
Public Class EnumUtil

    <AttributeUsage(AttributeTargets.All)> _
    Public Class DescriptionAttribute
        Inherits Attribute
        Private _Description As String
        Public Sub New(ByVal description As String)
            MyBase.New()
            Me.Description = description
        End Sub

        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Makes a list of enum value associated with its name and description.
    ''' </summary>
    ''' <param name="type">The enumeration to make the list of. Must be an enumeration.</param>
    ''' <returns>A <see cref="DataTable"/> containing the values, names, and descriptions.</returns>
    Public Shared Function ToTable(ByVal type As Type) As DataTable
        Dim table As New DataTable(type.Name)
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("Value", GetType(Integer))
        table.Columns.Add("Description", GetType(String))
        Try
            ' Each value is converted to Integer. Members that share a value give separate
            ' rows with the same name.
            For Each value As Integer In [Enum].GetValues(type)
                table.Rows.Add([Enum].GetName(type, value), value, GetDescription(CType([Enum].ToObject(type, value), [Enum])))
            Next
        Catch ex As Exception
            table.Rows.Add(type.FullName, 0, ex.Message)
        End Try
        Return table
    End Function

    ''' <summary>
    ''' Gets the description.
    ''' </summary>
    ''' <param name="enum">The enum.</param>
    ''' <returns>The description.</returns>
    Public Shared Function GetDescription(ByVal [enum] As [Enum]) As String
        ' This is the fallback. A combined flags value or an undefined value matches no
        ' member, so its ToString text is returned.
        Dim retVal As String = [enum].ToString()
        Dim member As MemberInfo() = [enum].[GetType]().GetMember([enum].ToString())

        If member IsNot Nothing AndAlso member.Length > 0 Then
            Dim attributes As Object() = member(0).GetCustomAttributes(GetType(DescriptionAttribute), False)

            If attributes IsNot Nothing AndAlso attributes.Length > 0 Then
                retVal = DirectCast(attributes(0), DescriptionAttribute).Description
            End If
        End If

        Return retVal
    End Function

End Class
