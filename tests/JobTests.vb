''' <summary>
''' Drives the main window through its job and point buttons and checks the results: the listed
''' names, the point shown in pgPoint and the collections in m_objProducts behind them. Each prompt
''' and confirmation is answered through Dialogs.Answer, and each answer list must match the dialogs
''' that open, in order, because Answer fails when an answer is left over. The last test works
''' clsPoints and clsProducts directly, without the window.
''' </summary>
Public Class JobTests
    Inherits MainFormTest

    ''' <summary>
    ''' Reads a list box's items as strings, so a whole list can be compared in order with one
    ''' Assert.Equal.
    ''' </summary>
    Private Function Names(lst As ListBox) As String()
        Return lst.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub JobsGoInBeforeTheSelectedOneOrAtTheEndAndAreDeleted()
        ' B ends up ahead of A, so a new job goes in before the selected entry rather than after
        ' it.
        Dialogs.Answer(AddressOf frm.btnAddJob.PerformClick, "A")
        Dialogs.Answer(AddressOf frm.btnAddJob.PerformClick, "B")
        Assert.Equal({"B", "A"}, Names(frm.lstJobs))
        ' With nothing selected, the next job is appended at the end.
        frm.lstJobs.SelectedIndex = -1
        Dialogs.Answer(AddressOf frm.btnAddJob.PerformClick, "C")
        Assert.Equal({"B", "A", "C"}, Names(frm.lstJobs))

        frm.lstJobs.SelectedIndex = 0
        ' Deleting asks first; Answer returns the question's text, and Yes confirms it.
        Assert.Equal({Strings.STR_WANT_TO_DELETE_JOB}, Dialogs.Answer(AddressOf frm.btnDeleteJob.PerformClick, DialogResult.Yes))
        Assert.Equal({"A", "C"}, Names(frm.lstJobs))
        ' m_objProducts counts from 1, so after B is deleted, Item(2) is the second remaining job,
        ' C.
        Assert.Equal("C", frm.m_objProducts.Item(2).Name)
    End Sub

    <Fact>
    Public Sub PointsOfTheSelectedJobAreAddedEditedAndDeleted()
        ' With no job selected, Add Point shows only a select-a-job message and opens no InputBox,
        ' since the only answer queued is OK.
        Assert.Equal({Strings.STR_SELECT_JOB}, Dialogs.Answer(AddressOf frm.btnAddPoint.PerformClick, DialogResult.OK))
        Dialogs.Answer(AddressOf frm.btnAddJob.PerformClick, "Job")
        Dialogs.Answer(AddressOf frm.btnAddPoint.PerformClick, "P1")
        Dialogs.Answer(AddressOf frm.btnAddPoint.PerformClick, "P2")
        Assert.Equal({"P2", "P1"}, Names(frm.lstPoints))
        Dim points As clsPoints = frm.m_objProducts.Item(1).Points
        ' The point just added is first in the list and is the one shown in the property grid.
        Assert.Same(points.Item(1), frm.pgPoint.SelectedObject)

        frm.lstPoints.SelectedIndex = 1
        Assert.Same(points.Item(2), frm.pgPoint.SelectedObject)
        ' Answering No keeps both points in the collection.
        Dialogs.Answer(AddressOf frm.btnDeletePoint.PerformClick, DialogResult.No)
        Assert.Equal(2L, points.Count)
        Assert.Equal({Strings.STR_WANT_TO_DELETE_POINT}, Dialogs.Answer(AddressOf frm.btnDeletePoint.PerformClick, DialogResult.Yes))
        Assert.Equal({"P2"}, Names(frm.lstPoints))
        Assert.Equal("P2", points.Item(1).Name)
        ' After a deletion no point is selected, so another Delete shows the select-a-point
        ' message instead of asking.
        Assert.Equal({Strings.STR_SELECT_INSPECTION_POINT_NAME}, Dialogs.Answer(AddressOf frm.btnDeletePoint.PerformClick, DialogResult.OK))
        ' Deleting the job also empties the point list and clears the property grid.
        Dialogs.Answer(AddressOf frm.btnDeleteJob.PerformClick, DialogResult.Yes)
        Assert.Empty(frm.lstPoints.Items)
        Assert.Null(frm.pgPoint.SelectedObject)
    End Sub

    <Fact>
    Public Sub PointIsTaughtFromTheArmsPosition()
        ' These variables stay set for the rest of the process. The assert below shows that the
        ' seven position numbers become X to FIG and the last two angle numbers become J7 and J8.
        Environment.SetEnvironmentVariable("RC8_CURRENT_POSITION", "300.5,-20,250,180,0,90.25,5")
        Environment.SetEnvironmentVariable("RC8_CURRENT_ANGLE", "1,2,3,4,5,6,12.5,-3")
        Dialogs.Answer(AddressOf frm.btnAddJob.PerformClick, "Job")
        Dialogs.Answer(AddressOf frm.btnAddPoint.PerformClick, "P1")
        ' Before connecting, Teach still asks to overwrite the point, then reports that the
        ' current position could not be read.
        Assert.Equal({Strings.STR_WANT_TO_CHANGE_DATA, Strings.STR_GETCURPOS_FAILED}, Dialogs.Answer(AddressOf frm.btnTeach.PerformClick, DialogResult.Yes, DialogResult.OK))

        frm.txtAddress.Text = "127.0.0.1"
        frm.btnConnect.PerformClick()
        Dialogs.Answer(AddressOf frm.btnTeach.PerformClick, DialogResult.Yes)
        Dim p = DirectCast(frm.pgPoint.SelectedObject, clsPoint)
        Assert.Equal({300.5, -20, 250, 180, 0, 90.25, 5, 12.5, -3}, {p.X, p.Y, p.Z, p.RX, p.RY, p.RZ, p.FIG, p.J7, p.J8})
    End Sub

    <Fact>
    Public Sub NamesAreRefusedWhenEmptyTakenOrPastTheMaximum()
        ' An empty name adds nothing and shows no message, since no answer beyond the name is
        ' queued.
        Dialogs.Answer(AddressOf frm.btnAddJob.PerformClick, "")
        Assert.Empty(frm.lstJobs.Items)
        Dialogs.Answer(AddressOf frm.btnAddJob.PerformClick, "A")
        ' A name already in the list is refused with a message.
        Assert.Equal({Strings.STR_FAILED_TO_SET_JOBS_OR_INSPECTION}, Dialogs.Answer(AddressOf frm.btnAddJob.PerformClick, "A", DialogResult.OK))
        m_lProductCntMax = 1
        ' At the maximum, the limit message appears before any InputBox, so OK is the only answer
        ' given.
        Assert.Equal({Strings.STR_UPPER_LIMITED_OF_JOBS}, Dialogs.Answer(AddressOf frm.btnAddJob.PerformClick, DialogResult.OK))

        Dialogs.Answer(AddressOf frm.btnAddPoint.PerformClick, "P")
        Assert.Equal({Strings.STR_FAILED_TO_SET_JOBS_OR_INSPECTION}, Dialogs.Answer(AddressOf frm.btnAddPoint.PerformClick, "P", DialogResult.OK))
        m_lPointCntMax = 1
        Assert.Equal({Strings.STR_UPPER_LIMITED_INSPECTION_POINTS}, Dialogs.Answer(AddressOf frm.btnAddPoint.PerformClick, DialogResult.OK))
        ' None of the refused attempts changed either list.
        Assert.Equal({"A"}, Names(frm.lstJobs))
        Assert.Equal({"P"}, Names(frm.lstPoints))
    End Sub

    <Fact>
    Public Sub ListsInsertAndRemoveByPositionAndByName()
        Dim points As New clsPoints()
        Dim products As New clsProducts()
        For Each name In {"a", "b", "c"}
            points.Add(New clsPoint With {.Name = name})
            products.Add(New clsProduct With {.Name = name})
        Next
        ' Positions count from 1, as Item does: 0 inserts at the front, and 2 makes the new entry
        ' second, ahead of a.
        points.Add(New clsPoint With {.Name = "front"}, 0)
        points.Add(New clsPoint With {.Name = "second"}, 2)
        ' A position past the end adds nothing and returns Nothing.
        Assert.Null(points.Add(New clsPoint With {.Name = "past"}, 9))
        Assert.Equal({"front", "second", "a", "b", "c"}, points.PointNames)
        points.Remove("b")
        ' Remove by name takes b; Remove(1) then takes the first entry, front.
        points.Remove(1)
        Assert.Equal({"second", "a", "c"}, points.PointNames)
        ' Item past the three remaining entries returns Nothing.
        Assert.Null(points.Item(4))

        ' clsProducts follows the same insert, remove and lookup rules.
        products.Add(New clsProduct With {.Name = "front"}, 0)
        products.Add(New clsProduct With {.Name = "second"}, 2)
        Assert.Null(products.Add(New clsProduct With {.Name = "past"}, 9))
        Assert.Equal({"front", "second", "a", "b", "c"}, products.ProductNames)
        products.Remove("b")
        products.Remove(1)
        Assert.Equal({"second", "a", "c"}, products.ProductNames)
        Assert.Null(products.Item(4))
    End Sub
End Class
