Imports Xunit
Imports Doodl

Public Class DoodlTests
    Private Function NewDoodl() As frmDoodl
        Dim f = Doodl.My.MyProject.Forms.frmDoodl
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Function Drag(f As frmDoodl, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer) As Bitmap
        Invoke(f, "pix_MouseDown", f.pix, Mouse(x1, y1))
        Invoke(f, "pix_MouseMove", f.pix, Mouse((x1 + x2) \ 2, (y1 + y2) \ 2))
        Invoke(f, "pix_MouseMove", f.pix, Mouse(x2, y2))
        Invoke(f, "pix_MouseUp", f.pix, Mouse(x2, y2))
        Return DirectCast(f.pix.Image, Bitmap)
    End Function

    <Fact>
    Public Sub DoodleThenUndoBackToBlank()
        Dim f = NewDoodl()
        Dim bmp = Drag(f, 20, 20, 120, 20)
        Assert.True(bmp.GetPixel(70, 20).A > 100)
        Drag(f, 20, 60, 120, 60)
        f.ToolStripUndo.PerformClick()
        Assert.True(f.pix.Image IsNot Nothing AndAlso DirectCast(f.pix.Image, Bitmap).GetPixel(70, 60).R = 255)
        f.ToolStripUndo.PerformClick()
        Assert.Null(f.pix.Image)
        f.Close()
    End Sub
End Class
