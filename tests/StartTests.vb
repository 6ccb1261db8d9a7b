Imports Excel = Microsoft.Office.Interop.Excel

Public Class StartTests
    <Fact>
    Public Sub RibbonLoadsOnTheStandInsWithItsTabAndGroups()
        Using h As New Harness()
            ' Single requires exactly one ribbon tab. Its groups must appear in this order, with
            ' SplitButton1 hidden, btn_xuatTS10_online disabled and an image on btn_ts10.
            Dim tab = h.Ribbon.Tabs.Single()
            Assert.Equal("Hỗ trợ Excel", tab.Label)
            Assert.Equal({"Tạo nhận xét HS", "Tiện ích xử lí sheet", "Info"}, tab.Groups.Select(Function(g) g.Label).ToArray())
            Assert.False(h.Control("SplitButton1").Visible)
            Assert.False(h.Control("btn_xuatTS10_online").Enabled)
            Assert.NotNull(h.Control("btn_ts10").Image)
        End Using
    End Sub
End Class
