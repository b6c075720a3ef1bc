''' <summary>
''' Pictures of controls, saved by the graph forms for their reports.
''' </summary>
Public Class Hardcopy

    ''' <summary>Returns a bitmap of the control as it is drawn now.</summary>
    Public Shared Function CreateBitmap(ByVal c As Control) As Bitmap
        Dim b As New Bitmap(Math.Max(1, c.Width), Math.Max(1, c.Height))
        c.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
        Return b
    End Function

End Class
