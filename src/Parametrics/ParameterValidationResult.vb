' An immutable outcome of checking parameters, built only through its shared factory methods. A
' result is either valid or carries error messages.
Namespace Parametrics
  Public Class ParameterValidationResult
    Private _errorMessages As IEnumerable(Of String)
    Private _isValid As Boolean

    Public Property ErrorMessages As IEnumerable(Of String)
      Get
        Return _errorMessages
      End Get
      Private Set(value As IEnumerable(Of String))
        _errorMessages = value
      End Set
    End Property

    Public Property IsValid As Boolean
      Get
        Return _isValid
      End Get
      Private Set(value As Boolean)
        _isValid = value
      End Set
    End Property

    ''' <summary>
    ''' The IsValid property is never set here, so it keeps its default False.
    ''' </summary>
    Public Shared Function Invalid(errorMessage As String) As ParameterValidationResult
      Return New ParameterValidationResult With {.ErrorMessages = {errorMessage}}
    End Function
    Public Shared Function Invalid(errorMessages As IEnumerable(Of String)) As ParameterValidationResult
      Return New ParameterValidationResult With {.ErrorMessages = errorMessages}
    End Function
    ''' <summary>
    ''' ErrorMessages stays Nothing on a valid result, so callers should test IsValid before reading
    ''' messages.
    ''' </summary>
    Public Shared Function Valid() As ParameterValidationResult
      Return New ParameterValidationResult With {.IsValid = True}
    End Function

  End Class
End Namespace
