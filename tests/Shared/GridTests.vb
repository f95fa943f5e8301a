''' <summary>The channel table: 全てのチャンネルのデータを一括変更する (both parts).</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class GridTests

    <Test>
    Public Sub AllChannelsTakeTheValueSetInOne()
        Dim f As DPM60_win.Form1 = NewForm()
        Dim parsed As Integer
        AddHandler f.dgv.CellParsing, Sub() parsed += 1
        Try
            EditCell(f.dgv, 1, 3, "2W")
            ' unticked, only that channel changes
            Assert.That({f.dgv(1, 2).Value, f.dgv(1, 3).Value}, [Is].EqualTo({"5W", "2W"}))
            f.chkAllch.Checked = True
            EditCell(f.dgv, 1, 3, "1W")
            For row As Integer = 0 To 29
                Assert.That(f.dgv(1, row).Value, [Is].EqualTo("1W"), "CH" & (row + 1))
            Next
            ' 上空 channels stay receive-only
            Assert.That(Enumerable.Range(30, 5).Select(Function(r) f.dgv(1, r).Value), [Is].All.EqualTo("受信のみ"))
            ' once an edit: the handler's own copying raises nothing
            Assert.That(parsed, [Is].EqualTo(2))
        Finally
            f.Close()
        End Try
    End Sub

End Class
