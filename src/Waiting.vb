''' <summary>
''' Shows a borderless-looking 128×128 form with rounded corners, centred on the point in
''' XLocationActual and YLocationActual; on load it sets its size, clips its region to match, then
''' positions itself.
''' </summary>
Public Class Waiting


    Private Sub Waiting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Opacity = 1
        Me.Size = New Size(128, 128)
        ' The region uses the same 128×128 box as the size set just above, so the two must change
        ' together.
        Abrunden(Me, 0, 0, 128, 128, 10)

        ' Subtracting half the size (64) centres the form on the point.
        Me.Location = New Point(XLocationActual - (Me.Width / 2), YLocationActual - (Me.Height / 2))

    End Sub


    Private Sub Abrunden(was As Object, x As Integer, y As Integer, width As Integer, height As Integer, radius As Integer)
        Dim gp_Rounded As New System.Drawing.Drawing2D.GraphicsPath
        gp_Rounded.AddLine(x + radius, y, x + width - radius, y)
        ' Each arc's bounding box is radius×radius, so a radius of 10 gives corners curving about
        ' 5 pixels; the straight edges bridge the remaining gap.
        gp_Rounded.AddArc(x + width - radius, y, radius, radius, 270, 90)
        gp_Rounded.AddLine(x + width, y + radius, x + width, y + height - radius)
        gp_Rounded.AddArc(x + width - radius, y + height - radius, radius, radius, 0, 90)
        gp_Rounded.AddLine(x + width - radius, y + height, x + radius, y + height)
        gp_Rounded.AddArc(x, y + height - radius, radius, radius, 90, 90)
        gp_Rounded.AddLine(x, y + height - radius, x, y + radius)
        gp_Rounded.AddArc(x, y, radius, radius, 180, 90)
        gp_Rounded.CloseFigure()
        was.region = New Region(gp_Rounded)
        gp_Rounded.Dispose()
    End Sub

End Class
