' Finds every subset of a list of integers that sums to a target, by splitting the list into two
' halves and listing every subset sum of each half as a (sum, bitmask) pair. The right half's
' pairs are grouped by sum in a dictionary, and the left half's pairs are scanned in parallel
' against it. Each match is rebuilt into numbers from its two masks and appended to a shared list
' under a lock, so result order varies between runs.
Imports System.Threading.Tasks

Public Class SubsetSumSolver
    Public Shared Function Solve(numbers As List(Of Integer), target As Integer) As List(Of List(Of Integer))
        Dim n As Integer = numbers.Count
        ' Example: {3,1,4,2} with target 5 splits into {3,1} and {4,2}, giving the matches {3,2}
        ' and {1,4}.
        Dim mid As Integer = n \ 2

        ' MITM
        Dim leftArr As Integer() = numbers.Take(mid).ToArray()
        Dim rightArr As Integer() = numbers.Skip(mid).ToArray()
        Dim leftSums = GenerateSums(leftArr)
        Dim rightSums = GenerateSums(rightArr)

        ' segítő: összeg -> list of rightSums maszkok
        Dim rightMap As New Dictionary(Of Integer, List(Of Integer))
        For Each pair In rightSums
            Dim lst As List(Of Integer) = Nothing
            ' Masks with equal sums share one list, so each left sum finds all of its partners.
            If Not rightMap.TryGetValue(pair.Item1, lst) Then
                lst = New List(Of Integer)()
                rightMap(pair.Item1) = lst
            End If
            lst.Add(pair.Item2)
        Next

        ' keresés párhuzamosan
        Dim results As New List(Of List(Of Integer))()
        Dim lockObj As New Object()

        Parallel.ForEach(leftSums,
            Sub(pair)
                Dim need As Integer = target - pair.Item1
                Dim matches As List(Of Integer) = Nothing
                If rightMap.TryGetValue(need, matches) Then
                    For Each rm In matches
                        Dim combo As New List(Of Integer)()
                        ' a left maszkba tartozó számokat felvesszük
                        ExtractNumbers(pair.Item2, leftArr, combo)
                        ' a right maszkba tartozó számokat felvesszük
                        ExtractNumbers(rm, rightArr, combo)
                        ' The shared List is not thread-safe, so the lock serialises the adds.
                        SyncLock lockObj
                            results.Add(combo)
                        End SyncLock
                    Next
                End If
            End Sub)

        ' Subsets are counted by position, so equal values at different positions give separate
        ' results. Empty input with target 0 gives one empty list.
        Return results
    End Function

    ' maszk -> összeg,maszk párok felépítése
    Private Shared Function GenerateSums(nums As Integer()) As List(Of (Integer, Integer))
        Dim m As Integer = nums.Length
        ' There is one mask per subset of the half, and bit i set means nums(i) is included. Mask
        ' 0 is the empty subset, with sum 0.
        Dim total As Integer = 1 << m
        Dim list As New List(Of (Integer, Integer))(total)
        For mask As Integer = 0 To total - 1
            Dim sum As Integer = 0
            For i As Integer = 0 To m - 1
                If (mask And (1 << i)) <> 0 Then
                    sum += nums(i)
                End If
            Next
            list.Add((sum, mask))
        Next
        Return list
    End Function

    ' maszkból kiemeli a megfelelő elemeket
    Private Shared Sub ExtractNumbers(mask As Integer, nums As Integer(), result As List(Of Integer))
        For i As Integer = 0 To nums.Length - 1
            ' The bit positions match those used in GenerateSums, so numbers come out in array
            ' order.
            If (mask And (1 << i)) <> 0 Then
                result.Add(nums(i))
            End If
        Next
    End Sub
End Class
