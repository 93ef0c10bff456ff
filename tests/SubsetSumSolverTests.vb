Imports Xunit

Public Class SubsetSumSolverTests
    ' Results come from parallel threads, so they are compared as sorted lines.
    Private Shared Function Lines(subsets As List(Of List(Of Integer))) As String()
        Return subsets.Select(Function(s) String.Join(" ", s)).OrderBy(Function(l) l).ToArray()
    End Function

    <Fact>
    Public Sub Solve_ListsEverySubsetThatReachesTheTarget()
        Dim result = SubsetSumSolver.Solve(New List(Of Integer) From {3, 34, 4, 12, 5, 2}, 9)
        Assert.Equal({"3 4 2", "4 5"}, Lines(result))
    End Sub

    <Fact>
    Public Sub Solve_KeepsEqualRightSumsAndFindsNothingUnreachable()
        ' The right half 2, 2 has two masks with sum 2: each is its own subset.
        Assert.Equal({"2", "2"}, Lines(SubsetSumSolver.Solve(New List(Of Integer) From {1, 2, 2}, 2)))
        Assert.Empty(SubsetSumSolver.Solve(New List(Of Integer) From {3, 34, 4}, 100))
    End Sub
End Class
