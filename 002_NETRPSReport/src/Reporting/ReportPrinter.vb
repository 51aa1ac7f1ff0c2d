' Declares a class whose handler for its base type's Load event does nothing.
Namespace Reporting
Public Class ReportPrinter

    Private Sub ReportPrinter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
