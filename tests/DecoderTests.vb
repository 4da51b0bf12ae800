Imports ZedGraph

''' <summary>The decoding rules that every job rests on: TMS_Functions and GetValidPoints.</summary>
Public Class DecoderTests

    <Fact>
    Public Sub BlockOfFourSamplesThenTheEndMarkerThenTemperatureGroups()
        ' Sample 0: x low 12, y low 34, z 56, byte 3 with bits 0-4 = 5 and bits 5-7 = 7; byte 16
        ' gives the samples the pairs 11, 00, 01 and 10 for y's bits 3-4.
        Dim block As Byte() = {&H12, &H34, &H56, &HE5, 1, 2, 3, &H1F, 4, 5, 6, &H20, 7, 8, 9, 0, &HC6}
        ' One 17-byte block, then the 17-byte end marker, then groups of three bytes: AB C0 gives
        ' &HABC from the first byte and the high nibble of the second, 01 20 gives &H12, and the
        ' lone FF is too short to form a group.
        Dim data As Byte() = block.Concat(Text.Encoding.ASCII.GetBytes("ACCEL. BLOCK END!")).Concat({&HAB, &HC0, 0, &H1, &H20, 0, &HFF}).ToArray()
        Dim records As New List(Of Byte())
        Dim temps As New List(Of Integer)

        ' The return value counts whole blocks: one here, and zero below for 16 bytes.
        Assert.Equal(1, decodeTMS_Mode4_MeasData(data, 0, 20, records, temps))

        Assert.Equal(4, records.Count)
        ' Byte 0 is the sample interval in ms (1000 / 20 = 50). y's high part, 31, is byte 3's
        ' bits 5-7 (7) plus pair 11 from byte 16 moved to bits 3-4 (24).
        Assert.Equal(New Byte() {50, 5, &H12, 31, &H34, 0, &H56}, records(0))
        Assert.Equal(New Byte() {50, &H1F, 1, 0, 2, 0, 3}, records(1))
        ' Byte &H20 gives x high 0 and y bits 1, and pair 01 adds 8, making 9.
        Assert.Equal(New Byte() {50, 0, 4, 1 + 8, 5, 0, 6}, records(2))
        ' Pair 10 alone gives 16.
        Assert.Equal(New Byte() {50, 0, 7, 16, 8, 0, 9}, records(3))
        Assert.Equal({&HABC, &H12}, temps)

        ' A time error of 500 thousandths of a millisecond a sample puts one more millisecond on
        ' every second sample.
        records.Clear()
        ' Two blocks with no marker give eight records and no new temperatures; temps is not
        ' cleared.
        decodeTMS_Mode4_MeasData(block.Concat(block).ToArray(), 500, 20, records, temps)
        Assert.Equal(New Byte() {50, 51, 50, 51, 50, 51, 50, 51}, records.Select(Function(r) r(0)))
    End Sub

    <Fact>
    Public Sub InputShorterThanABlockGivesNothing()
        Dim records As New List(Of Byte())
        Dim temps As New List(Of Integer)
        Assert.Equal(0, decodeTMS_Mode4_MeasData(New Byte(15) {}, 0, 20, records, temps))
        Assert.Empty(records)
        Assert.Empty(temps)
    End Sub

    ''' <summary>The records of a .tsw file of the given rows, as the report decodes them.</summary>
    Private Function Records(ByVal count As Integer, ByVal rowAt As Func(Of Integer, Double())) As List(Of Byte())
        Dim bytes As Byte() = File.ReadAllBytes(Tsw(IO.Path.Combine(NewFolder(), "r.tsw"), Now, count, rowAt))
        Dim decoded As New List(Of Byte())
        ' The 256-byte header is skipped, as FlagTSWFilesToProcess also does before decoding.
        decodeTMS_Mode4_MeasData(bytes.Skip(256).ToArray(), 0, 20, decoded, New List(Of Integer))
        Return decoded
    End Function

    <Fact>
    Public Sub ASpikeBecomesAGroupOfZeroPoints()
        Dim spike As Boolean
        Dim strSpike As String = ""
        Dim baseline As String = ""
        Dim points As PointPairList = New TreeSensorProcess().GetValidPoints(
            Records(40, Function(i) {If(i = 9, 1.5, 0.5), 0.5, 0, 20}), 1, 2, spike, strSpike, baseline)

        Assert.True(spike)
        ' The spike at record 9 is reported as 8, the first record of its block of four; records 8
        ' to 11 become (0, 0) and the count stays 40.
        Assert.Equal("8,", strSpike)
        Assert.Equal(40, points.Count)
        Assert.All(points.Skip(8).Take(4), Sub(p) Assert.Equal({0.0, 0.0}, {p.X, p.Y}))
        Assert.Equal(0.5, points(12).X, 2)
    End Sub

    <Fact>
    Public Sub AnUnstableBaselineEndsInTheMarker()
        Dim spike As Boolean
        Dim baseline As String = ""
        Dim steady As PointPairList = New TreeSensorProcess().GetValidPoints(
            Records(2400, Function(i) {0.5, 0.5, 0, 20}), 1, 2, spike, "", baseline)
        Dim drifting As PointPairList = New TreeSensorProcess().GetValidPoints(
            Records(2400, Function(i) {If(i < 1200, 0, (i - 1200) / 600), 0, 0, 20}), 1, 2, spike, "", baseline)

        Assert.False(spike)
        Assert.Equal(0.5, steady.Last().X, 2)
        Assert.Equal(2400, drifting.Count)
        ' The drift leaves the count unchanged but turns the last point into (100, 100), while the
        ' steady run keeps its last x of 0.5.
        Assert.Equal({100.0, 100.0}, {drifting.Last().X, drifting.Last().Y})
    End Sub

End Class
