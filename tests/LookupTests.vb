''' <summary>
''' The department lookup, shown again and again from the same instance.
''' </summary>
Public Class LookupTests
    <Fact>
    Public Sub LookupPicksDepartmentAndCancelChangesNothing()
        Dim frm = Open()
        Dim intCounts As New List(Of Integer)
        ' Later queues these steps to run once Home has opened gFrmMs_Get modally, and Press(frm,
        ' Keys.Home) returns only when that lookup closes, so the asserts after it see its result.
        Later(Sub()
                  With frm.gFrmMs_Get
                      intCounts.Add(.lvwList.Items.Count)
                      .txtCond1From.Focus()
                      .txtCond1From.Text = "2"
                      ' Enter on the filter box narrows the list from 3 rows to 2; Enter on the
                      ' list then picks a department.
                      Press(frm.gFrmMs_Get, Keys.Enter)
                      intCounts.Add(.lvwList.Items.Count)
                      .lvwList.Focus()
                      Press(frm.gFrmMs_Get, Keys.Enter)
                  End With
              End Sub)
        Press(frm, Keys.Home)
        Assert.Equal({3, 2}, intCounts)
        Assert.Equal("2", frm.txtBumon.Text)
        Assert.Equal("食品", frm.lblBumonNM.Text)

        frm.txtBumon.Focus()
        frm.txtBumon.Text = "1"
        ' Escape cancels the lookup, so txtBumon keeps "1".
        Later(Sub() Press(frm.gFrmMs_Get, Keys.Escape))
        Press(frm, Keys.Home)
        Assert.Equal("1", frm.txtBumon.Text)
        frm.Close()
    End Sub
End Class
