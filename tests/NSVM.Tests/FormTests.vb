<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A new form loads its images, and one Add click gives one row showing the default pacing.
''' </summary>
Public Class FormTests
    <Fact>
    Public Sub FormLoadsResourcesAndAddItemGivesARow()
        Dim form As New VideoMixer
        form.Show()
        Assert.NotNull(form.Icon)
        Assert.NotNull(form.BConnect.Image)
        form.BAdd.PerformClick()
        Assert.Equal(1, form.TitleList1.List.Items.Count)
        ' Held as Object so the row's controls are reached by late binding.
        Dim row As Object = form.TitleList1.List.Items(0)
        Assert.Equal("(New Video)", row.Title.Text)
        Assert.NotNull(row.CurrentState.Image)
        ' 80K bits sent every 250 ms is 80 × 4 = 320 KBPS.
        Assert.Equal("Size: 80K bits", row.BitRateControlBufferDisp.Text)
        Assert.Equal("Interval: 250ms", row.BitRateControlIntervalDisp.Text)
        Assert.Equal("Bandwith: 320 KBPS", row.BitDsp.Text)
        form.Close()
    End Sub
End Class
