' Declares the translation contracts. An ITranslatable object translates its own text for a
' culture by asking a provider for translators. A provider hands out a translator for a requested
' type as a plain Object. A translator turns phrases into text for its own culture or a given one,
' optionally with a context. The extension module wraps the untyped lookup in a generic call.
Imports System.Globalization

Namespace Translation

  Public Interface ITranslatable
    Sub Translate(ByVal culture As CultureInfo, ByVal provider As ITranslationProvider)
  End Interface

  Public Interface ITranslationProvider
    Function GetTranslator(ByVal type As Type) As Object
  End Interface

  Public Interface ITranslator
    Property Culture As CultureInfo
    ReadOnly Property SpecificCulture As CultureInfo

    Function Translate(ByVal phrase As String) As String
    Function Translate(ByVal phrase As String, ByVal context As Object) As String
    Function Translate(ByVal phrase As String, ByVal culture As CultureInfo) As String
    Function Translate(ByVal phrase As String, ByVal context As Object, ByVal culture As CultureInfo) As String
  End Interface

End Namespace

Namespace Translation

  Public Module TranslationProviderExtensions
    ''' <summary>Typed form of ITranslationProvider.GetTranslator.</summary>
    <Runtime.CompilerServices.Extension()>
    Public Function GetTranslator(Of T)(ByVal provider As ITranslationProvider) As T
      ' DirectCast throws InvalidCastException when the provider returns an object that is not a
      ' T.
      Return DirectCast(provider.GetTranslator(GetType(T)), T)
    End Function
  End Module

End Namespace
