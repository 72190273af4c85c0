Imports System.Windows.Forms

''' <summary>The competition file: what SaveComp460x writes, ReadComp460x reads back.</summary>
Public Class CompFileTests
    ' Teams, draw and score-sheet points saved by SaveComp460x read back by ReadComp460x.
    <Fact>
    Public Sub TeamsDrawAndScoresSurviveSaveAndRead()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            ' RunHeat fills score-sheet data at indexes (1, 1). These are the same first two
            ' indexes whose OssRRE, OssTotal, OssPos and OssHS values the snapshot reads back.
            ScoreSheetTests.RunHeat(oss, 1, 1)
            Program.Run(Sub()
                            Dim file = spCompFolder & sp_CompFileName
                            ' The snapshot joins several parts into one "|"-separated string: unit
                            ' names, all 16 draw slots (2 × 2 × 4), 8 × 4 OssRRE cells, each
                            ' line's total/position and a few counts. A change in any one part
                            ' changes the whole string.
                            Dim snapshot = Function() String.Join(";", Comp.AllUnitIDs.Select(Function(u) u & "=" & Comp.UnitName(u))) & "|" &
                                String.Join(";", From s In {1, 2} From h In {1, 2} From l In Enumerable.Range(1, 4) Select Comp.Draw(s, h, l)) & "|" &
                                String.Join(";", From r In Enumerable.Range(1, 8) From l In Enumerable.Range(1, 4) Select Comp.OssRRE(1, 1, r, l)) & "|" &
                                String.Join(";", From l In Enumerable.Range(1, 4) Select Comp.OssTotal(1, 1, l) & "/" & Comp.OssPos(1, 1, l)) & "|" &
                                Comp.OssHS(1, 1).ToString() & Comp.OssHS(1, 2).ToString() & Comp.NumHeats(2) & Comp.NumLines(2, 2)
                            Dim before = snapshot()
                            Comp.SaveComp460x(file)
                            Comp.ClearComp460x()
                            ' Clearing has to change the snapshot; if it did not, the equality
                            ' check after ReadComp460x would pass even when nothing was read back.
                            Assert.NotEqual(before, snapshot())
                            Comp.ReadComp460x(file)
                            Assert.Equal(before, snapshot())
                            ' These checks show the snapshot held real data before saving, so two
                            ' empty snapshots cannot make the round trip pass.
                            Assert.Contains("Team 8", before)
                            Assert.Contains("29/1", before)
                        End Sub)
        Finally
            ' This runs even when an assertion fails, so the next test starts with no competition
            ' open.
            Program.CloseCompetition()
        End Try
    End Sub
End Class
