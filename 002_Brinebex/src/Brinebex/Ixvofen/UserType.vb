' Kinds of user, each with a fixed integer code.
Namespace Brinebex.Ixvofen

    Public Enum UserType As Integer
        External = 0
        Internal = 1
        Tester = 2
        Developer = 3
    End Enum

End Namespace
