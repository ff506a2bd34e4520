' The program's resource module (My.Resources). The splash art "Yacht" is not in the sources:
' a blank white placeholder of the splash's size stands in for it.
Namespace My.Resources

    Friend Module Resources

        Friend ReadOnly Property Yacht() As System.Drawing.Bitmap
            Get
                Dim bmp As New System.Drawing.Bitmap(652, 542)
                Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                    g.Clear(System.Drawing.Color.White)
                End Using
                Return bmp
            End Get
        End Property

    End Module

End Namespace
