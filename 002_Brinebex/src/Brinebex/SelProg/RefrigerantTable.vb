Namespace Brinebex.SelProg

    ''' <summary>Column keys of the refrigerant table Refrig.Dat.</summary>
    Public NotInheritable Class RefrigerantTable
        ''' <summary>Rise from the saturated condensing temperature to the standard hot gas temperature.</summary>
        Public Const SatTdc As String = "SatTdc"
    End Class

End Namespace
