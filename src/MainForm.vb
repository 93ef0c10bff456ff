''' <summary>
''' Reads whole numbers and a target, passes them to SubsetSumSolver.Solve, and shows each returned
''' subset as a sum such as "4 + 5". The constructor lays out labelled boxes in tab order and makes
''' Enter press Solve. The click handler clears old results, then parses and checks both boxes, and
''' only then solves.
''' </summary>
Public Class MainForm
    Inherits Form

    Friend WithEvents NumbersBox As New TextBox With {.Location = New Point(90, 12), .Width = 280, .TabIndex = 1}
    Friend WithEvents TargetBox As New TextBox With {.Location = New Point(90, 42), .Width = 80, .TabIndex = 3}
    Friend WithEvents SolveButton As New Button With {.Text = "Solve", .Location = New Point(180, 40), .TabIndex = 4}
    Friend WithEvents ResultList As New ListBox With {.Location = New Point(12, 74), .Size = New Size(358, 180), .TabIndex = 5}

    Public Sub New()
        Text = "Subset Sum"
        ClientSize = New Size(382, 266)
        Controls.Add(New Label With {.Text = "Numbers:", .Location = New Point(12, 15), .AutoSize = True, .TabIndex = 0})
        Controls.Add(NumbersBox)
        Controls.Add(New Label With {.Text = "Target:", .Location = New Point(12, 45), .AutoSize = True, .TabIndex = 2})
        Controls.AddRange({TargetBox, SolveButton, ResultList})
        AcceptButton = SolveButton
    End Sub

    Private Sub SolveButton_Click(sender As Object, e As EventArgs) Handles SolveButton.Click
        ' Cleared first, so rejected input leaves no stale results.
        ResultList.Items.Clear()
        Dim parts = NumbersBox.Text.Split({" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
        Dim numbers As New List(Of Integer)()
        Dim value As Integer
        For Each part In parts
            ' Stops at the first part that does not parse: "3 x 4" keeps only 3, so the count
            ' check below rejects it.
            If Not Integer.TryParse(part, value) Then Exit For
            numbers.Add(value)
        Next
        Dim target As Integer
        ' Also rejects blank or separator-only input.
        If parts.Length = 0 OrElse numbers.Count < parts.Length OrElse Not Integer.TryParse(TargetBox.Text, target) Then
            MessageBox.Show("Type whole numbers separated by spaces or commas, and a whole-number target.", Text)
            Return
        End If
        For Each subset In SubsetSumSolver.Solve(numbers, target)
            ResultList.Items.Add(String.Join(" + ", subset))
        Next
    End Sub
End Class
