' Ways of choosing an entry when a lookup key falls between keys.
Namespace Brinebex.Ixvofen.SelProg

    Public Enum LookupMethod As Integer
        Match = 0
        Lower = 1
        Higher = 2
        Interpolate = 3
    End Enum

End Namespace
