Namespace Brinebex.Ixvofen.SelProg

    ''' <summary>An item of a VariableCollection: the variable it stands for and its value type.</summary>
    Public Interface IVariable
        Property ValueType() As Type
        ReadOnly Property Variable As Variable
    End Interface

End Namespace
