Imports Xunit

Public Class MainFormTests
    <Fact>
    Public Sub Solve_ListsEachSubsetAsASum()
        Using form As New MainForm()
            form.Show()
            form.NumbersBox.Text = "3 34 4 12 5 2"
            form.TargetBox.Text = "9"
            form.SolveButton.PerformClick()
            ' Lines are sorted before comparing because the solver's subset order is not fixed,
            ' but numbers inside each line keep input order.
            Assert.Equal({"3 + 4 + 2", "4 + 5"}, form.ResultList.Items.Cast(Of String)().OrderBy(Function(l) l))
        End Using
    End Sub
End Class
