Public Class ControllerTests
    Inherits MainFormTest

    Public Sub New()
        frm.txtAddress.Text = "127.0.0.1"
        frm.btnConnect.PerformClick()
    End Sub

    ''' <summary>
    ''' Reads a controller variable through the form's robot and fails the test if the read fails.
    ''' </summary>
    Private Function Controller(sType As String, iID As Integer) As Object
        Dim value As Object = Nothing
        Assert.True(frm.m_objRobot.GetCtrlVariable(sType, iID, value))
        Return value
    End Function

    ''' <summary>
    ''' Fills m_objProducts without touching lstJobs, so tests that need a selected job add the rows
    ''' themselves; Add without an index appends.
    ''' </summary>
    Private Function AddJob(name As String, ParamArray points As clsPoint()) As clsProduct
        Dim job = frm.m_objProducts.Add(New clsProduct With {.Name = name})
        For Each p In points
            job.Points.Add(p)
        Next
        Return job
    End Function

    <Fact>
    Public Sub SentProjectComesBackWhole()
        ' These differ from the default of 10 that a new form's Load sets, so the receive must
        ' bring them back.
        m_lProductCntMax = 3
        m_lPointCntMax = 4
        Dim first = AddJob("First", New clsPoint With {.Name = "a", .X = 1.5, .Y = -2, .Z = 3, .RX = 180, .RY = -4, .RZ = 90, .FIG = 5, .J7 = 12.5, .J8 = -3.25,
            .AreaX = 6, .AreaY = 7, .AreaZ = 8, .AreaDeg = 9, .AreaJ7 = 10, .AreaJ8 = 11, .Mode = 1, .SpeedRate = 55, .ToolNo = 2, .IO = 30,
            .EnabledArea = False, .Delay = 250, .EnabledAlignment = True, .ID = 42}, New clsPoint With {.Name = "b", .X = 100})
        AddJob("Second", New clsPoint With {.Name = "c", .Y = 7})
        ' Writes the form's alignment to the controller first, so the receive finds no change and
        ' shows no alignment message.
        frm.m_objRobot.SetCtrlVariable(VARNAME_POS, IDX_P_ALIGNMENT, m_sngAlignment)
        Assert.Equal({Strings.STR_WANT_TO_SAVE_PROJECT, Strings.STR_SEND_JOB_DATA_COMPLETED}, Dialogs.Answer(AddressOf frm.btnSend.PerformClick, DialogResult.Yes, DialogResult.OK))

        ' A second form sees the same variables, since CaoController keeps them in shared arrays
        ' across connections.
        Using started As New frmMain()
            started.Show()
            started.btnConnect.PerformClick()
            ' The new form's Load has reset the maximum.
            Assert.Equal(10, m_lProductCntMax)
            Assert.Equal({Strings.STR_WANT_TO_RECEIVE_PROJECT, Strings.STR_RECEIVE_DATA_COMPLETED}, Dialogs.Answer(AddressOf started.btnReceive.PerformClick, DialogResult.Yes, DialogResult.OK))
            ' After the receive, the maxima are again those the first form sent.
            Assert.Equal(3, m_lProductCntMax)
            Assert.Equal(4, m_lPointCntMax)
            Assert.Equal({"First", "Second"}, started.lstJobs.Items.Cast(Of String)())
            For Each job In {1, 2}
                Dim sent = frm.m_objProducts.Item(job).Points, received = started.m_objProducts.Item(job).Points
                Assert.Equal(sent.Count, received.Count)
                For i = 1 To sent.Count
                    ' Every clsPoint property is compared, so a value lost or mixed up in any slot
                    ' fails the test.
                    For Each prop In GetType(clsPoint).GetProperties()
                        Assert.Equal(prop.GetValue(sent.Item(i)), prop.GetValue(received.Item(i)))
                    Next
                Next
            Next
            started.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SendIsRefusedWhereTheControllerHasTooFewVariables()
        AddJob("Job", New clsPoint With {.Name = "a"})
        ' Marks the job count so that an untouched controller can be told apart afterwards.
        frm.m_objRobot.SetCtrlVariable(VARNAME_INT, IDX_I_PRODUCTS_CNT, 77)
        ' 400 points per job need 24150 P variables, more than the 20000 the controller holds, so
        ' only the P type is listed.
        m_lPointCntMax = 400
        Assert.Equal({Strings.STR_WANT_TO_SAVE_PROJECT, Strings.STR_INCREASE_NUM_OF_GVARS & vbCrLf & Strings.STR_REQUIRED_AMOUNT_VARS & vbCrLf & Strings.STR_P_TYPE & "24150"},
                     Dialogs.Answer(AddressOf frm.btnSend.PerformClick, DialogResult.Yes, DialogResult.OK))
        ' Still 77, because the size check ends the send before the header is written.
        Assert.Equal(77, Controller(VARNAME_INT, IDX_I_PRODUCTS_CNT))
    End Sub

    <Fact>
    Public Sub PathOfTheSelectedJobIsGeneratedAndTransferred()
        ' With no job selected, generation asks for one before any controller call.
        Assert.Equal({Strings.STR_SELECT_JOB}, Dialogs.Answer(AddressOf frm.btnGenerate.PerformClick, DialogResult.OK))
        m_dblCoef = 0.7
        AddJob("Other")
        AddJob("Path", New clsPoint With {.Name = "a", .FIG = 0}, New clsPoint With {.Name = "b", .X = 12, .Y = 20, .FIG = 0}, New clsPoint With {.Name = "c", .X = 20, .FIG = 0})
        ' The rows are added by hand so that selecting row 1 picks the job Path, job number 1.
        frm.lstJobs.Items.AddRange({"Other", "Path"})
        frm.lstJobs.SelectedIndex = 1
        Assert.Equal({Strings.STR_TRANSFER_TRAJECTORY_COMPLETED}, Dialogs.Answer(AddressOf frm.btnGenerate.PerformClick, DialogResult.OK))

        ' The middle point moves toward (10, 0, 0) by 0.7 of the way, but by no more than its area of 4.
        Dim slot = Function(i As Integer) IDX_P_START + (m_lPointCntMax + i) * ID_P_COUNT + ID_P_MOVE_POS
        ' The first and last points keep their taught poses.
        Assert.Equal(New Double() {0, 0, 0, 0, 0, 0, 0}, Controller(VARNAME_POS, slot(0)))
        ' X: 12 + 0.7 × (10 − 12) = 10.6; Y: 0.7 × (0 − 20) = −14, clamped to −4, gives 16.
        ' Rounding removes floating-point noise.
        Assert.Equal(New Double() {10.6, 16, 0, 0, 0, 0, 0}, DirectCast(Controller(VARNAME_POS, slot(1)), Double()).Select(Function(v) Math.Round(v, 9)))
        Assert.Equal(New Double() {20, 0, 0, 0, 0, 0, 0}, Controller(VARNAME_POS, slot(2)))
        ' The selected row 1 is written as the active job.
        Assert.Equal(1, Controller(VARNAME_INT, IDX_I_ACTIVE_PRODUCT))
    End Sub

    <Fact>
    Public Sub AlignedPointIsShiftedByAPureShift()
        ' A pure shift of 10, 20 and 30 with no rotation.
        m_sngAlignment = New Single() {10, 20, 30, 0, 0, 0, 0}
        AddJob("Job", New clsPoint With {.Name = "a", .X = 100, .Y = 50, .Z = 300, .RZ = 90, .FIG = 0, .EnabledAlignment = True})
        frm.lstJobs.Items.Add("Job")
        frm.lstJobs.SelectedIndex = 0
        Assert.Equal({Strings.STR_TRANSFER_TRAJECTORY_COMPLETED}, Dialogs.Answer(AddressOf frm.btnGenerate.PerformClick, DialogResult.OK))
        Dim moved = DirectCast(Controller(VARNAME_POS, IDX_P_START + ID_P_MOVE_POS), Double())
        ' Only X, Y and Z move; RZ stays 90.
        Assert.Equal(New Double() {110, 70, 330, 0, 0, 90, 0}, moved.Select(Function(v) Math.Round(v, 9)))
    End Sub

    <Fact>
    Public Sub ReceiveSaysWhenThereIsNoProjectOrTheAlignmentChanged()
        ' A count of 0 on the controller ends the receive with the no-data message, and there is
        ' no replace question because frm holds no jobs yet.
        frm.m_objRobot.SetCtrlVariable(VARNAME_INT, IDX_I_PRODUCTS_CNT, 0)
        Assert.Equal({Strings.STR_WANT_TO_RECEIVE_PROJECT, Strings.STR_NO_PROJECT_DATA}, Dialogs.Answer(AddressOf frm.btnReceive.PerformClick, DialogResult.Yes, DialogResult.OK))

        AddJob("Job")
        Dialogs.Answer(AddressOf frm.btnSend.PerformClick, DialogResult.Yes, DialogResult.OK)
        ' Changes the first alignment value on the controller after the send.
        frm.m_objRobot.SetCtrlVariable(VARNAME_POS, IDX_P_ALIGNMENT, New Double() {0.5, 0, 0, 0, 0, 0, 0})
        Assert.Equal({Strings.STR_WANT_TO_RECEIVE_PROJECT, Strings.STR_WANT_TO_DELETE_CUR_DATA, Strings.STR_ALIGMENT_VALUE_WAS_CHANGED, Strings.STR_RECEIVE_DATA_COMPLETED},
                     Dialogs.Answer(AddressOf frm.btnReceive.PerformClick, DialogResult.Yes, DialogResult.Yes, DialogResult.OK, DialogResult.OK))
        ' The received values replace m_sngAlignment.
        Assert.Equal(New Single() {0.5, 0, 0, 0, 0, 0, 0}, m_sngAlignment)
        ' Receiving again with the same alignment shows no change message.
        Assert.Equal({Strings.STR_WANT_TO_RECEIVE_PROJECT, Strings.STR_WANT_TO_DELETE_CUR_DATA, Strings.STR_RECEIVE_DATA_COMPLETED},
                     Dialogs.Answer(AddressOf frm.btnReceive.PerformClick, DialogResult.Yes, DialogResult.Yes, DialogResult.OK))
    End Sub
End Class
