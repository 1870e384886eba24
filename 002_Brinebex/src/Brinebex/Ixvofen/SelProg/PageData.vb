' Holds a page index, a row and an untyped value as public fields.
Option Compare Text
Option Explicit On 
Option Strict On

Namespace Brinebex.Ixvofen.SelProg

    Public Class PageData
        Public Index As Integer = 0
        Public Row As Integer = 0
        Public Value As Object = Nothing
    End Class


End Namespace
