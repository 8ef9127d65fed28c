''' <summary>
''' Edits a list of jobs, each holding named inspection points, and moves them between this form and
''' a controller's global I, F, P and S variables. m_objRobot carries every controller call and
''' m_objProducts holds the jobs. lstJobs and lstPoints show their names, so list row r is
''' collection item r + 1. Send and receive use one layout, where job p and point i share the block
''' n = p * m_lPointCntMax + i, and generate writes pass positions into the same blocks. SetVar and
''' GetVar turn a failed controller access into an exception, which the calling handler's Try
''' reports as one message.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' The controller connection behind every send, receive, teach and generate; it is created in
    ''' Load.
    ''' </summary>
    Friend m_objRobot As clsRobot
    ''' <summary>
    ''' The jobs being edited; btnReceive replaces the whole object rather than changing it.
    ''' </summary>
    Friend m_objProducts As clsProducts

    ''' <summary>
    ''' Sets the default sizes and the CAO engine before the robot is created, as clsRobot needs it.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetDefaultVal()
        InitCaoEngine()
        m_objRobot = New clsRobot()
        m_objProducts = New clsProducts()
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        If m_objRobot.IsConnected Then m_objRobot.DisconnectRobot()
    End Sub

    ''' <summary>
    ''' Connects to the controller at the address entered, or disconnects while connected; a failed
    ''' connection shows its message from ConnectRobot.
    ''' </summary>
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        If m_objRobot.IsConnected Then
            m_objRobot.DisconnectRobot()
        Else
            ' The address is passed as typed, inside an option string of the form Server=address.
            m_objRobot.ConnectRobot("Server=" & txtAddress.Text)
        End If
        ' The caption follows IsConnected after the call, so a failed connection leaves it at
        ' Connect.
        btnConnect.Text = If(m_objRobot.IsConnected, "Disconnect", "Connect")
    End Sub

    Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
        Using frm As New frmSetting()
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnNonStopSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNonStopSetting.Click
        Using frm As New frmNonStopSetting()
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnAddJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddJob.Click
        ' InputNewName returns "" when m_lProductCntMax jobs already exist and also when the name
        ' box is cancelled or left blank; either case stops at the next line.
        Dim strName As String = InputNewName(m_objProducts.Count, m_lProductCntMax, My.Resources.STR_UPPER_LIMITED_OF_JOBS, My.Resources.STR_INPUT_JOB_NAME)
        If strName = "" Then Exit Sub
        ' clsProducts.Add refuses a name that is already in the list.
        If m_objProducts.Add(New clsProduct With {.Name = strName}, NextIndex(lstJobs)) Is Nothing Then
            MsgBox(My.Resources.STR_FAILED_TO_SET_JOBS_OR_INSPECTION, MsgBoxStyle.Exclamation, "NPManager")
            Exit Sub
        End If
        ' Reselecting the new name raises lstJobs_SelectedIndexChanged, which shows the new job's
        ' empty point list.
        ShowNames(lstJobs, m_objProducts.ProductNames, strName)
    End Sub

    Private Sub btnDeleteJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteJob.Click
        If Not ConfirmSelected(lstJobs, My.Resources.STR_SELECT_JOB, My.Resources.STR_WANT_TO_DELETE_JOB) Then Exit Sub
        ' Rows are numbered from 0 and clsProducts from 1, hence the + 1. ShowNames then leaves
        ' nothing selected, which also clears lstPoints.
        m_objProducts.Remove(lstJobs.SelectedIndex + 1)
        ShowNames(lstJobs, m_objProducts.ProductNames, Nothing)
    End Sub

    Private Sub btnAddPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPoint.Click
        Dim objProduct As clsProduct = SelectedProduct()
        If objProduct Is Nothing Then
            MsgBox(My.Resources.STR_SELECT_JOB, MsgBoxStyle.Exclamation, "NPManager")
            Exit Sub
        End If
        Dim strName As String = InputNewName(objProduct.Points.Count, m_lPointCntMax, My.Resources.STR_UPPER_LIMITED_INSPECTION_POINTS, My.Resources.STR_INPUT_INSPECTION_POINT_NAME)
        If strName = "" Then Exit Sub
        If objProduct.Points.Add(New clsPoint With {.Name = strName}, NextIndex(lstPoints)) Is Nothing Then
            MsgBox(My.Resources.STR_FAILED_TO_SET_JOBS_OR_INSPECTION, MsgBoxStyle.Exclamation, "NPManager")
            Exit Sub
        End If
        ShowNames(lstPoints, objProduct.Points.PointNames, strName)
    End Sub

    Private Sub btnDeletePoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePoint.Click
        If Not ConfirmSelected(lstPoints, My.Resources.STR_SELECT_INSPECTION_POINT_NAME, My.Resources.STR_WANT_TO_DELETE_POINT) Then Exit Sub
        ' lstPoints has rows only while a job is selected, because lstJobs_SelectedIndexChanged
        ' refills or clears it, so SelectedProduct returns a job here.
        Dim objPoints As clsPoints = SelectedProduct().Points
        objPoints.Remove(lstPoints.SelectedIndex + 1)
        ShowNames(lstPoints, objPoints.PointNames, Nothing)
    End Sub

    ''' <summary>
    ''' Teaches the selected point the arm's current position: X, Y, Z, RX, RY, RZ, FIG, J7, J8.
    ''' </summary>
    Private Sub btnTeach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeach.Click
        If Not ConfirmSelected(lstPoints, My.Resources.STR_SELECT_INSPECTION_POINT_NAME, My.Resources.STR_WANT_TO_CHANGE_DATA) Then Exit Sub
        Dim vntPos As Object = Nothing
        If Not m_objRobot.GetCurrentPos(vntPos) Then
            MsgBox(My.Resources.STR_GETCURPOS_FAILED, MsgBoxStyle.Critical, "NPManager")
            Exit Sub
        End If
        With SelectedPoint()
            ' The position read is indexed 0 to 8 in the order given in the summary; only FIG is
            ' converted, to Integer.
            .X = vntPos(0) : .Y = vntPos(1) : .Z = vntPos(2)
            .RX = vntPos(3) : .RY = vntPos(4) : .RZ = vntPos(5)
            .FIG = CInt(vntPos(6)) : .J7 = vntPos(7) : .J8 = vntPos(8)
        End With
        ' The point is changed directly rather than through pgPoint, so the grid must be refreshed
        ' to show the new values.
        pgPoint.Refresh()
    End Sub

    Private Sub lstJobs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstJobs.SelectedIndexChanged
        Dim objProduct As clsProduct = SelectedProduct()
        ' With no job selected, Nothing goes to ShowNames, which leaves lstPoints empty.
        ShowNames(lstPoints, If(objProduct Is Nothing, Nothing, objProduct.Points.PointNames), Nothing)
    End Sub

    Private Sub lstPoints_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPoints.SelectedIndexChanged
        ' pgPoint edits the selected clsPoint itself, so changes made in the grid go straight into
        ' m_objProducts; Nothing empties the grid.
        pgPoint.SelectedObject = SelectedPoint()
    End Sub

    Private Function SelectedProduct() As clsProduct
        If lstJobs.SelectedIndex < 0 Then Return Nothing
        ' Row 0 of lstJobs is product 1.
        Return m_objProducts.Item(lstJobs.SelectedIndex + 1)
    End Function

    Private Function SelectedPoint() As clsPoint
        Dim objProduct As clsProduct = SelectedProduct()
        If objProduct Is Nothing OrElse lstPoints.SelectedIndex < 0 Then Return Nothing
        Return objProduct.Points.Item(lstPoints.SelectedIndex + 1)
    End Function

    ''' <summary>
    ''' Lists the names (an array, or Empty for none) and selects the one given.
    ''' </summary>
    Private Sub ShowNames(ByVal lst As ListBox, ByVal names As Object, ByVal strSelected As String)
        ' Clearing the selection first raises SelectedIndexChanged, which Items.Clear does not.
        lst.SelectedIndex = -1
        lst.Items.Clear()
        ' IsArray keeps Empty or Nothing away from AddRange, which needs an array.
        If IsArray(names) Then lst.Items.AddRange(names)
        ' A name not in the list, or Nothing, leaves no row selected; a name that is found raises
        ' SelectedIndexChanged once more.
        lst.SelectedItem = strSelected
    End Sub

    ''' <summary>
    ''' A new item goes in before the selected one (Add's nextIndex), else at the end.
    ''' </summary>
    Private Function NextIndex(ByVal lst As ListBox) As Long
        ' With row 2 selected this returns 3, the selected item's position counted from 1, so Add
        ' inserts the new item before it.
        Return If(lst.SelectedIndex < 0, -1, lst.SelectedIndex + 1)
    End Function

    ''' <summary>
    ''' Asks for the name of a new item while the list is below its maximum; "" when it is full
    ''' or no name is entered.
    ''' </summary>
    Private Function InputNewName(ByVal lCount As Long, ByVal lMax As Long, ByVal strLimited As String, ByVal strPrompt As String) As String
        ' With a maximum of 10 and 10 items already present, the limit message shows and no name
        ' is asked for.
        If lCount >= lMax Then
            MsgBox(strLimited, MsgBoxStyle.Exclamation, "NPManager")
            Return ""
        End If
        ' InputBox returns "" when cancelled, which the callers treat as no name.
        Return InputBox(strPrompt, "NPManager")
    End Function

    ''' <summary>
    ''' True when an item of the list is selected and the user confirms the question.
    ''' </summary>
    Private Function ConfirmSelected(ByVal lst As ListBox, ByVal strSelect As String, ByVal strQuestion As String) As Boolean
        If lst.SelectedIndex < 0 Then
            MsgBox(strSelect, MsgBoxStyle.Exclamation, "NPManager")
            Return False
        End If
        ' Any answer but Yes, including closing the box, returns False.
        Return MsgBox(strQuestion, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "NPManager") = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' Writes every job and point to the controller in the layout of modRobot's indexes, once the
    ''' controller has at least the variables that setProjectInfo computes for the maxima.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        If MsgBox(My.Resources.STR_WANT_TO_SAVE_PROJECT, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "NPManager") <> MsgBoxResult.Yes Then Exit Sub
        If m_objProducts.Count = 0 Then
            MsgBox(My.Resources.STR_NO_PROJECT_DATA, MsgBoxStyle.Exclamation, "NPManager")
            Exit Sub
        End If
        If Not CheckConnected() Then Exit Sub

        Dim varSize As Object = Nothing
        ' These are in the same order as the four counts setProjectInfo returns in varSize: I, F,
        ' P, S.
        Dim strTypes() As String = {"I", "F", "P", "S"}
        Dim strTypeNames() As String = {My.Resources.STR_I_TYPE, My.Resources.STR_F_TYPE, My.Resources.STR_P_TYPE, My.Resources.STR_S_TYPE}
        Dim strLacking As String = ""
        setProjectInfo(m_lProductCntMax, m_lPointCntMax, varSize)
        For i As Integer = 0 To 3
            ' Each type the controller has too few of adds a line with its name and the required
            ' count. Nothing is written unless all four suffice, so a refusal leaves the
            ' controller as it was.
            If m_objRobot.GetVariableSize(strTypes(i)) < varSize(i) Then strLacking &= vbCrLf & strTypeNames(i) & varSize(i)
        Next
        If strLacking <> "" Then
            MsgBox(My.Resources.STR_INCREASE_NUM_OF_GVARS & vbCrLf & My.Resources.STR_REQUIRED_AMOUNT_VARS & strLacking, MsgBoxStyle.Critical, "NPManager")
            Exit Sub
        End If

        ' ShowStatus repaints at once because the writes below hold the UI thread until they
        ' finish.
        ShowStatus(My.Resources.STR_SEND_DATA_TO_RC8)
        Try
            ' The header goes first: the user variable offsets, both maxima and the job count. A
            ' failed write throws and jumps to Catch, and writes already made are not undone.
            SetVar(VARNAME_INT, IDX_I_VAL_OFFSET_I, m_lUser_I)
            SetVar(VARNAME_INT, IDX_I_VAL_OFFSET_F, m_lUser_F)
            SetVar(VARNAME_INT, IDX_I_VAL_OFFSET_P, m_lUser_P)
            SetVar(VARNAME_INT, IDX_I_VAL_OFFSET_S, m_lUser_S)
            SetVar(VARNAME_INT, IDX_I_PRODUCTS_CNT_MAX, m_lProductCntMax)
            SetVar(VARNAME_INT, IDX_I_POINTS_CNT_MAX, m_lPointCntMax)
            SetVar(VARNAME_INT, IDX_I_PRODUCTS_CNT, m_objProducts.Count)
            For p As Integer = 0 To m_objProducts.Count - 1
                Dim objProduct As clsProduct = m_objProducts.Item(p + 1)
                ' btnReceive takes the number of points of job p from this slot as its loop bound.
                SetVar(VARNAME_INT, IDX_I_PRODUCT_POINTS + p, objProduct.Points.Count)
                ' Job names fill the first m_lProductCntMax S slots from IDX_S_START.
                SetVar(VARNAME_STR, IDX_S_START + p, objProduct.Name)
                For i As Integer = 0 To objProduct.Points.Count - 1
                    Dim pt As clsPoint = objProduct.Points.Item(i + 1)
                    ' Every job reserves m_lPointCntMax blocks, so a point's slots do not depend
                    ' on other jobs' point counts. With m_lPointCntMax 4, job 1 point 2 gives n =
                    ' 6, so its P block starts at IDX_P_START + 6 * ID_P_COUNT.
                    Dim n As Integer = p * m_lPointCntMax + i
                    SetVar(VARNAME_INT, IDX_I_START + n * ID_I_COUNT + ID_I_POINT_ID, pt.ID)
                    SetVar(VARNAME_FLT, IDX_F_START + n * ID_F_COUNT + ID_F_J7_TEACH_POS, pt.J7)
                    SetVar(VARNAME_FLT, IDX_F_START + n * ID_F_COUNT + ID_F_J8_TEACH_POS, pt.J8)
                    ' The teach pose is sent as a 7-value P; J7 and J8 go in the two F slots
                    ' written above.
                    SetVar(VARNAME_POS, IDX_P_START + n * ID_P_COUNT + ID_P_TEACH_POS, PointTeachPos(pt))
                    SetVar(VARNAME_POS, IDX_P_START + n * ID_P_COUNT + ID_P_AREA_INFO, PointAreaInfo(pt))
                    ' Booleans travel as 1 or 0, and btnReceive reads them back as true for any
                    ' value but 0.
                    SetVar(VARNAME_POS, IDX_P_START + n * ID_P_COUNT + ID_P_MOVE_INFO, New Double() {pt.Mode, pt.SpeedRate, pt.ToolNo, pt.IO, If(pt.EnabledArea, 1, 0), pt.Delay, If(pt.EnabledAlignment, 1, 0)})
                    ' Point names follow the job names; with m_lProductCntMax 3 and n = 6 this is
                    ' S index IDX_S_START + 9.
                    SetVar(VARNAME_STR, IDX_S_START + m_lProductCntMax + n, pt.Name)
                Next
            Next
            MsgBox(My.Resources.STR_SEND_JOB_DATA_COMPLETED, MsgBoxStyle.Information, "NPManager")
        Catch ex As Exception
            MsgBox(My.Resources.STR_SEND_JOB_DATA_FAILED, MsgBoxStyle.Critical, "NPManager")
        Finally
            ShowStatus("")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the maxima, then the jobs and points in the layout btnSend writes, and the alignment.
    ''' The jobs held are replaced only when the whole project was read.
    ''' </summary>
    Private Sub btnReceive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReceive.Click
        If MsgBox(My.Resources.STR_WANT_TO_RECEIVE_PROJECT, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "NPManager") <> MsgBoxResult.Yes Then Exit Sub
        ' The second question is asked only when there are jobs it would replace.
        If m_objProducts.Count > 0 AndAlso MsgBox(My.Resources.STR_WANT_TO_DELETE_CUR_DATA, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "NPManager") <> MsgBoxResult.Yes Then Exit Sub
        If Not CheckConnected() Then Exit Sub

        ShowStatus(My.Resources.STR_RECEIVE_DATA_FROM_RC8)
        Try
            Dim lProductCntMax As Long = GetVar(VARNAME_INT, IDX_I_PRODUCTS_CNT_MAX)
            Dim lPointCntMax As Long = GetVar(VARNAME_INT, IDX_I_POINTS_CNT_MAX)
            Dim lProductCnt As Long = GetVar(VARNAME_INT, IDX_I_PRODUCTS_CNT)
            ' Exit Sub inside Try still runs Finally, so the status line is cleared, and nothing
            ' held has changed yet.
            If lProductCnt <= 0 Then
                MsgBox(My.Resources.STR_NO_PROJECT_DATA, MsgBoxStyle.Exclamation, "NPManager")
                Exit Sub
            End If
            Dim varSize As Object = Nothing
            setProjectInfo(lProductCntMax, lPointCntMax, varSize)

            Dim objProducts As New clsProducts()
            For p As Integer = 0 To lProductCnt - 1
                Dim objProduct As New clsProduct With {.Name = GetVar(VARNAME_STR, IDX_S_START + p)}
                objProducts.Add(objProduct)
                ' The upper bound is read once, from I[IDX_I_PRODUCT_POINTS + p], when the loop
                ' starts.
                For i As Integer = 0 To GetVar(VARNAME_INT, IDX_I_PRODUCT_POINTS + p) - 1
                    Dim n As Integer = p * m_lPointCntMax + i
                    ' Each P value is assigned to a Double array, so GetVar must return one;
                    ' teach(6) holds FIG.
                    Dim teach() As Double = GetVar(VARNAME_POS, IDX_P_START + n * ID_P_COUNT + ID_P_TEACH_POS)
                    Dim area() As Double = GetVar(VARNAME_POS, IDX_P_START + n * ID_P_COUNT + ID_P_AREA_INFO)
                    Dim info() As Double = GetVar(VARNAME_POS, IDX_P_START + n * ID_P_COUNT + ID_P_MOVE_INFO)
                    ' Add without an index appends, so the points keep the order they were sent
                    ' in.
                    objProduct.Points.Add(New clsPoint With {
                        .Name = GetVar(VARNAME_STR, IDX_S_START + m_lProductCntMax + n),
                        .ID = GetVar(VARNAME_INT, IDX_I_START + n * ID_I_COUNT + ID_I_POINT_ID),
                        .X = teach(0), .Y = teach(1), .Z = teach(2), .RX = teach(3), .RY = teach(4), .RZ = teach(5), .FIG = teach(6),
                        .J7 = GetVar(VARNAME_FLT, IDX_F_START + n * ID_F_COUNT + ID_F_J7_TEACH_POS),
                        .J8 = GetVar(VARNAME_FLT, IDX_F_START + n * ID_F_COUNT + ID_F_J8_TEACH_POS),
                        .AreaX = area(0), .AreaY = area(1), .AreaZ = area(2), .AreaDeg = area(3), .AreaJ7 = area(4), .AreaJ8 = area(5),
                        .Mode = info(0), .SpeedRate = info(1), .ToolNo = info(2), .IO = info(3), .EnabledArea = info(4) <> 0,
                        .Delay = info(5), .EnabledAlignment = info(6) <> 0})
                Next
            Next

            Dim alignment() As Double = GetVar(VARNAME_POS, IDX_P_ALIGNMENT)
            ' The values are converted to Single to compare with m_sngAlignment, which holds
            ' Single values.
            Dim sngAlignment() As Single = Array.ConvertAll(alignment, Function(d) CSng(d))
            ' SequenceEqual compares element by element: 0.5 against 0 in the first value counts
            ' as a change. That change is reported after the list is shown and before the
            ' completion message.
            Dim bChanged As Boolean = Not sngAlignment.SequenceEqual(m_sngAlignment)
            m_sngAlignment = sngAlignment
            m_objProducts = objProducts
            ' Showing the names with nothing selected also clears lstPoints through
            ' lstJobs_SelectedIndexChanged.
            ShowNames(lstJobs, m_objProducts.ProductNames, Nothing)
            If bChanged Then MsgBox(My.Resources.STR_ALIGMENT_VALUE_WAS_CHANGED, MsgBoxStyle.Information, "NPManager")
            MsgBox(My.Resources.STR_RECEIVE_DATA_COMPLETED, MsgBoxStyle.Information, "NPManager")
        Catch ex As Exception
            MsgBox(My.Resources.STR_RECEIVE_DATA_FAILED, MsgBoxStyle.Critical, "NPManager")
        Finally
            ShowStatus("")
        End Try
    End Sub

    ''' <summary>
    ''' Has the controller generate the non-stop path of the selected job from its points (aligned
    ''' first where EnabledAlignment is set), and writes each pass position to the point's
    ''' ID_P_MOVE_POS slot and the job's index to I[IDX_I_ACTIVE_PRODUCT].
    ''' </summary>
    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Dim objProduct As clsProduct = SelectedProduct()
        If objProduct Is Nothing Then
            MsgBox(My.Resources.STR_SELECT_JOB, MsgBoxStyle.Exclamation, "NPManager")
            Exit Sub
        End If
        If Not CheckConnected() Then Exit Sub

        Dim iCount As Integer = objProduct.Points.Count
        ' With no points, iCount is 0 and both arrays are empty; otherwise each element gets one
        ' point's Double array.
        Dim TeachPos(iCount - 1) As Object
        Dim AreaInfo(iCount - 1) As Object
        Dim MovePos() As Object = Nothing
        Try
            For i As Integer = 0 To iCount - 1
                Dim pt As clsPoint = objProduct.Points.Item(i + 1)
                ' dblPos starts as the taught pose and is the second argument of SetAlignmentPos;
                ' a point without EnabledAlignment keeps the taught pose.
                Dim dblPos() As Double = PointTeachPos(pt)
                ' A failed alignment, or a failed Generate below, throws, so no pass position is
                ' written unless the whole path was made.
                If pt.EnabledAlignment AndAlso Not m_objRobot.SetAlignmentPos(PointTeachPos(pt), dblPos) Then Throw New ApplicationException(pt.Name)
                TeachPos(i) = dblPos
                AreaInfo(i) = PointAreaInfo(pt)
            Next
            If Not m_objRobot.Generate(TeachPos, AreaInfo, iCount, m_dblSpeed, m_dblCoef, MovePos) Then Throw New ApplicationException(objProduct.Name)

            ' The list row is the zero-based job number p of btnSend's layout.
            Dim p As Integer = lstJobs.SelectedIndex
            For i As Integer = 0 To iCount - 1
                ' Only the ID_P_MOVE_POS slot of each point block is written; the other slots keep
                ' what btnSend wrote.
                SetVar(VARNAME_POS, IDX_P_START + (p * m_lPointCntMax + i) * ID_P_COUNT + ID_P_MOVE_POS, MovePos(i))
            Next
            ' The job number is zero-based, so the second job writes 1.
            SetVar(VARNAME_INT, IDX_I_ACTIVE_PRODUCT, p)
            MsgBox(My.Resources.STR_TRANSFER_TRAJECTORY_COMPLETED, MsgBoxStyle.Information, "NPManager")
        Catch ex As Exception
            MsgBox(My.Resources.STR_TRAJECTORY_GEN_FAILED, MsgBoxStyle.Critical, "NPManager")
        End Try
    End Sub

    ''' <summary>
    ''' X, Y, Z, RX, RY, RZ, FIG: the point's teach position as the controller's P value.
    ''' </summary>
    Private Shared Function PointTeachPos(ByVal pt As clsPoint) As Double()
        Return New Double() {pt.X, pt.Y, pt.Z, pt.RX, pt.RY, pt.RZ, pt.FIG}
    End Function

    Private Shared Function PointAreaInfo(ByVal pt As clsPoint) As Double()
        ' The seventh value, 0, makes the area a 7-value P like a position.
        Return New Double() {pt.AreaX, pt.AreaY, pt.AreaZ, pt.AreaDeg, pt.AreaJ7, pt.AreaJ8, 0}
    End Function

    Private Sub SetVar(ByVal sType As String, ByVal iID As Integer, ByVal vntData As Object)
        ' The message joins the type name and the number; the handlers catch the exception and
        ' show their own message instead.
        If Not m_objRobot.SetCtrlVariable(sType, iID, vntData) Then Throw New ApplicationException(sType & iID)
    End Sub

    Private Function GetVar(ByVal sType As String, ByVal iID As Integer) As Object
        Dim vntData As Object = Nothing
        If Not m_objRobot.GetCtrlVariable(sType, iID, vntData) Then Throw New ApplicationException(sType & iID)
        Return vntData
    End Function

    Private Function CheckConnected() As Boolean
        If m_objRobot.IsConnected Then Return True
        MsgBox(My.Resources.STR_RC8CONN_FAILED, MsgBoxStyle.Critical, "NPManager")
        Return False
    End Function

    Private Sub ShowStatus(ByVal strText As String)
        lblStatus.Text = strText
        lblStatus.Refresh()
    End Sub

End Class
