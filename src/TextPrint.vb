Imports System.Drawing.Printing

''' <summary>
''' Prints a text line by line in its Font within the page margins, going on to further pages while
''' lines remain. Tabs advance to every fourth column.
''' </summary>
Public Class TextPrint
    Inherits PrintDocument

    Private ReadOnly lines() As String
    Private nextLine As Integer

    Public Property Font As Font = New Font("Courier New", 10)

    Public Sub New(ByVal text As String)
        lines = text.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
    End Sub

    Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
        MyBase.OnBeginPrint(e)
        nextLine = 0
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        ' Mono's printer graphics draw hundredths of an inch as points; scale them back.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then e.Graphics.ScaleTransform(0.72F, 0.72F)
        Dim lineHeight As Single = Font.GetHeight(e.Graphics)
        Dim y As Single = e.MarginBounds.Top
        Using format As New StringFormat()
            format.SetTabStops(0, {4 * e.Graphics.MeasureString("0", Font).Width})
            Do While nextLine < lines.Length AndAlso y + lineHeight <= e.MarginBounds.Bottom
                e.Graphics.DrawString(lines(nextLine), Font, Brushes.Black, e.MarginBounds.Left, y, format)
                nextLine += 1
                y += lineHeight
            Loop
        End Using
        e.HasMorePages = nextLine < lines.Length
    End Sub

End Class
