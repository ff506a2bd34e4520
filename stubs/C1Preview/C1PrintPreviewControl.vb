' Stand-in for the ComponentOne preview control (C1.Win.C1Preview.C1PrintPreviewControl): shows a C1PrintDocument's pages in a WinForms PrintPreviewControl.
Imports System.Windows.Forms

Namespace Global.C1.Win.C1Preview

    Public Class C1PrintPreviewControl
        Inherits UserControl

        ''' <summary>The WinForms preview underneath; it draws the pages with the same routine as printing.</summary>
        Public ReadOnly PreviewControl As New PrintPreviewControl With {.Dock = DockStyle.Fill, .AutoZoom = True}
        Private documentValue As Global.C1.C1Preview.C1PrintDocument

        Public Sub New()
            Controls.Add(PreviewControl)
        End Sub

        Public Property Document As Object
            Get
                Return documentValue
            End Get
            Set(ByVal value As Object)
                documentValue = DirectCast(value, Global.C1.C1Preview.C1PrintDocument)
                PreviewControl.Document = If(documentValue Is Nothing, Nothing, documentValue.MakePrintDocument(Nothing, True))
            End Set
        End Property
    End Class

End Namespace
