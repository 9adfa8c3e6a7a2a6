Imports System.Collections.Concurrent
Imports MC30_MEASURE

''' <summary>The rules of clsCommMC30's receive path and requests, on a real serial line.</summary>
Public Class CommTests
    Shared Function Open(peer As Peer) As clsCommMC30
        Dim comm As New clsCommMC30 With {.PortName = peer.PortName}
        Assert.True(comm.OpenMC30())
        Return comm
    End Function

    Shared Function Received(comm As clsCommMC30) As BlockingCollection(Of clsCommMC30.stData)
        Dim got As New BlockingCollection(Of clsCommMC30.stData)
        ' A Nothing passed to OnData is queued as an empty stData, so Take returns Nothing only on
        ' a time-out.
        AddHandler comm.OnData, Sub(d) got.Add(If(d, New clsCommMC30.stData))
        Return got
    End Function

    Shared Function Take(got As BlockingCollection(Of clsCommMC30.stData)) As clsCommMC30.stData
        Dim d As clsCommMC30.stData = Nothing
        ' Waits at most 3 s; on a time-out the caller's field access throws, which fails the test.
        got.TryTake(d, 3000)
        Return d
    End Function

    <Fact>
    Sub BadFramesAreDroppedAndSplitFramesJoined()
        Using peer As New Peer
            Dim comm As clsCommMC30 = Open(peer)
            Dim got = Received(comm)
            Dim rec() As Byte = MeterTests.Record("    1.00", "0"c, "0"c, "0100")
            Dim badSum() As Byte = rec.ToArray()
            badSum(badSum.Length - 2) += CByte(1)
            Dim badEtx() As Byte = rec.ToArray()
            badEtx(badEtx.Length - 1) = 0
            ' The stray STX claims a 0xFFFF-byte payload. It is followed by a record with a wrong
            ' checksum, one with a zeroed ETX and the first 20 bytes of a good record, and none of
            ' these may raise OnData before that record does.
            peer.Write(New Byte() {&HFF, 2, 1, &HFF, &HFF}.Concat(badSum).Concat(badEtx).Concat(MeterTests.Record("    2.00", "0"c, "0"c, "0200").Take(20)).ToArray())
            ' The pause is under the 1 s limit, so the rest of the record arrives in a separate
            ' read that must be joined to its start.
            Threading.Thread.Sleep(200)
            peer.Write(MeterTests.Record("    2.00", "0"c, "0"c, "0200").Skip(20).ToArray())
            Assert.Equal("    2.00", Take(got).sensivity)

            ' A frame's start left more than a second without its end is dropped.
            peer.Write(rec.Take(20).ToArray())
            Threading.Thread.Sleep(1200)
            peer.Write(MeterTests.Record("    3.00", "0"c, "0"c, "0300"))
            Assert.Equal("    3.00", Take(got).sensivity)
            ' The abandoned start raised no event of its own.
            Assert.Equal(0, got.Count)
            comm.Close()
        End Using
    End Sub

    <Fact>
    Sub RecordFields()
        Using peer As New Peer
            Dim comm As clsCommMC30 = Open(peer)
            Dim got = Received(comm)
            ' A poll reply whose payload is only 1, meaning no record, still raises OnData, but
            ' with no sensitivity.
            peer.Write(Peer.Frame(1, 1))
            Assert.Null(Take(got).sensivity)
            ' The arguments '1','0' give mV/G with bias '----' shown as '---' in V. The arguments
            ' '0','1' give pC/m/s2 and blank bias fields, although 1234 is sent.
            peer.Write(MeterTests.Record("   10.23", "1"c, "0"c, "----"))
            Dim d As clsCommMC30.stData = Take(got)
            Assert.Equal({"mV/G", "---", "V"}, {d.s_unit, d.bias, d.b_unit})
            peer.Write(MeterTests.Record("   10.23", "0"c, "1"c, "1234"))
            d = Take(got)
            Assert.Equal({"pC/m/s2", "", ""}, {d.s_unit, d.bias, d.b_unit})
            comm.Close()
        End Using
    End Sub

    <Fact>
    Sub PidLogRecords()
        Using peer As New Peer
            Dim comm As clsCommMC30 = Open(peer)
            Dim got As New BlockingCollection(Of clsCommMC30.stPIDLog())
            AddHandler comm.OnPIDLog, Sub(l) got.Add(l)
            ' Twelve bytes make two records of ad, mv and meas, low byte first: 1, 2, 3 and
            ' 0x1234, 0x0FFF, 0xFFFF, the last read as 65535.
            peer.Write(Peer.Frame(&H13, 1, 0, 2, 0, 3, 0, &H34, &H12, &HFF, &HF, &HFF, &HFF))
            Dim logs() As clsCommMC30.stPIDLog = Nothing
            Assert.True(got.TryTake(logs, 3000))
            Assert.Equal({1, 2, 3, &H1234, &HFFF, &HFFFF}, logs.SelectMany(Function(l) {CInt(l.ad), CInt(l.mv), CInt(l.meas)}))
            comm.Close()
        End Using
    End Sub

    <Fact>
    Sub RequestsWithoutReplyFail()
        Using peer As New Peer
            peer.Answer = Function(f) Nothing
            Dim comm As clsCommMC30 = Open(peer)
            Dim sw As Stopwatch = Stopwatch.StartNew
            Assert.False(comm.ReqResPID(1, 2, 3))
            ' The request gives up after a bounded wait instead of blocking.
            Assert.InRange(sw.ElapsedMilliseconds, 500, 1500)
            Assert.NotNull(peer.NextFrame(&H12))
            comm.Close()
            ' After Close, a request returns False rather than throwing.
            Assert.False(comm.ReqUserSetup(0, 1, 0, 0, 1, 1, 1))
        End Using
    End Sub
End Class
