' Lets a type expose a window definition, a single window data object and an SVG string.
Namespace Parametrics
    Public Interface IHasWindowData
        ReadOnly Property HasWindowDef As Boolean
        Function GetWindowData() As WindowData
        Function GetWindowDef() As WindowDef
        Function GetWindowSvg() As String
    End Interface
End Namespace
