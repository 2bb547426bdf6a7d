Option Strict On
Option Infer Off
Option Explicit On

Namespace Parametrics
Partial Public Class PanelFactory

End Class
End Namespace
