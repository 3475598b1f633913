Imports SmartCatTools.Entity.DatabaseEntity
Imports SmartCatTools.Manager.DatabaseEntityManager
Imports SmartCatTools.Manager.SequenceManager
Imports Xunit

''' <summary>The m_hanyo_h / l_hanyo_m managers and SequenceManager on the shipped schema.</summary>
Public Class Part2ManagerTests

    <Fact>
    Public Sub HanyoHeaderIsReadAndHistoryRowsTakeTheSequenceNumbers()
        Dim si = Part2Env.NewSharedInfo()
        Part2Env.Db("INSERT INTO m_hanyo_h VALUES ('VERUP_SYS_VERSION', '2024/05/01 10:00:00', NULL, 'バージョン')")
        Dim head = New MHanyoHDbManager(Of MHanyoHDbEntity)(si).ReadEntityKey("VERUP_SYS_VERSION", False)
        Assert.Equal("バージョン", head.HanyoName)
        Assert.Equal("2024/05/01 10:00:00", head.AddDateTime)
        Assert.Null(New MHanyoHDbManager(Of MHanyoHDbEntity)(si).ReadEntityKey("NONE", False))

        ' an update writes the before image, then the after image, numbered by m_hanyo_m_upd_seq
        Dim before = New MHanyoMDbManager(Of MHanyoMDbEntity)(si).ReadEntityKey("VERUP_SYS_VERSION", 1D, False)
        Dim after = CType(before.Clone(), MHanyoMDbEntity)
        after.Naiyo1Char = "4.3.1"
        after.Naiyo1Number = 7D
        Part2Env.Db("SELECT setval('m_hanyo_m_upd_seq', 41)")
        Dim hist = New LHanyoMDbManager(Of LHanyoMDbEntity)(si)
        hist.InsertLHanyomUPDofEntity(before, after)
        Dim rows = hist.ReadAllEntity()
        Assert.Equal({42D, 43D}, rows.Select(Function(r) r.MHanyoMUpdSeq))
        Assert.Equal({"1/0/4.3.0", "1/1/4.3.1"}, rows.Select(Function(r) r.MstUpdKbn & "/" & r.MstDataStatKbn & "/" & r.Naiyo1Char))
        Assert.Equal(7D, rows(1).Naiyo1Number)
        Assert.Equal(44D, hist.GetNewMHanyoUpdSeq())
    End Sub

    <Fact>
    Public Sub SequenceIsCreatedOnFirstUseAdvancedSetAndDropped()
        Dim si = Part2Env.NewSharedInfo()
        Dim seq As New SequenceManager(si)
        Assert.False(seq.ExistsSequence("P2_TEST_SEQ"))
        Assert.Equal(1, seq.GetNextSequence("P2_TEST_SEQ"))
        Assert.True(seq.ExistsSequence("P2_TEST_SEQ"))
        Assert.Equal(2, seq.GetNextSequence("P2_TEST_SEQ"))
        Assert.Equal(2, seq.GetCurrentSequence("P2_TEST_SEQ"))
        seq.SetValueSequence("P2_TEST_SEQ", 50)
        Assert.Equal(50, seq.GetNextSequence("P2_TEST_SEQ"))
        seq.SetValueSequence("P2_TEST_SEQ", 1)
        Assert.Equal(1, seq.GetNextSequence("P2_TEST_SEQ"))
        Assert.Equal(999999999L, Part2Env.Db("SELECT max_value FROM pg_sequences WHERE sequencename = 'p2_test_seq'"))
        seq.DropSequence("P2_TEST_SEQ")
        Assert.False(seq.ExistsSequence("P2_TEST_SEQ"))
    End Sub

End Class
