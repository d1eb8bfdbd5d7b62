' Checks that the extended tab control puts hidden pages back in their original positions when
' they are shown again.
Imports Xunit

Public Class PestanasTests
    <Fact>
    Public Sub ShowTabPage_DevuelveLaPestanaASuLugar()
        Dim Tabs As New ExtControls.ExtendedTabControl
        Dim A As New TabPage("A"), B As New TabPage("B"), C As New TabPage("C")
        Tabs.Controls.Add(A) : Tabs.Controls.Add(B) : Tabs.Controls.Add(C)
        Tabs.HideTabPage(B)
        Tabs.HideTabPage(A)
        Assert.Equal(1, Tabs.TabPages.Count)
        ' B is shown before A, so A must still land ahead of B.
        Tabs.ShowTabPage(B)
        Tabs.ShowTabPage(A)
        Assert.Equal({A, B, C}, Tabs.TabPages.Cast(Of TabPage).ToArray())
    End Sub
End Class
