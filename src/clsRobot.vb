' Wraps one CAO connection to a robot controller and the robot object created on it, both held in
' the two fields below. ConnectRobot adds them to the first workspace of the engine in m_caoEng,
' and DisconnectRobot removes them again, robot before controller. Each variable read or write
' creates a temporary CaoVariable, uses it, then removes and releases it, so no variable objects
' stay attached between calls. The position methods send positions as "P(...)" or "T(...)" strings
' to robot commands (P2T, T2P, P2J, GenerateNonStopPath). Without a successful ConnectRobot, they
' return False or -1.
Imports ORiN2.interop.CAO

Public Class clsRobot

#Region "変数"
    ''' <summary>
    ''' Set only by ConnectRobot and cleared by its error path or by DisconnectRobot; IsConnected
    ''' reports only whether this field is set.
    ''' </summary>
    Private m_caoCtrl As CaoController = Nothing        'Robot Controller
    ''' <summary>
    ''' Belongs to m_caoCtrl, so it must leave the controller's Robots collection before the
    ''' controller itself is removed from the workspace.
    ''' </summary>
    Private m_caoRob As CaoRobot = Nothing              'Robot Object
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' Tests only that a controller object is held; it does not check m_caoRob or whether the
    ''' controller still answers.
    ''' </summary>
    Public ReadOnly Property IsConnected As Boolean
        Get
            If (m_caoCtrl Is Nothing) Then Return False
            Return True
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Releases a CAO object only where it is a COM object; any other needs no release.
    ''' </summary>
    Private Shared Sub ReleaseCom(ByVal obj As Object)
        If System.Runtime.InteropServices.Marshal.IsComObject(obj) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
    End Sub

#Region "Robotとの接続"
    ''' <summary>
    ''' sOption is passed unchanged as the option string of AddController. On failure the user sees
    ''' a message box, and the half-built connection is torn down before False is returned.
    ''' </summary>
    Public Function ConnectRobot(sOption As String) As Boolean
        ' Without an engine there is no workspace to add to, so this returns False without showing
        ' any message.
        If (m_caoEng Is Nothing) Then Return False

        Try
            'Robot Controller接続
            m_caoCtrl = m_caoEng.Workspaces.Item(0).AddController("RC", CAO_PROV_RC8_NAME, "", sOption)
            ' If AddRobot throws, this call does not assign m_caoRob, and the catch block below
            ' then removes only the controller.
            m_caoRob = m_caoCtrl.AddRobot("Rob")
        Catch ex As Exception
            MsgBox("RobotController Connect Failure." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "NPManager")

            ' The robot is removed through m_caoCtrl, so this block has to run before the
            ' controller block clears that field.
            If (Not (m_caoRob Is Nothing)) Then
                m_caoCtrl.Robots.Remove(m_caoRob.Index)                                     'Robot Remove
                ReleaseCom(m_caoRob)           'メモリ開放
                m_caoRob = Nothing
            End If
            If (Not (m_caoCtrl Is Nothing)) Then
                m_caoEng.Workspaces.Item(0).Controllers.Remove(m_caoCtrl.Index)             'Controller Remove
                ReleaseCom(m_caoCtrl)          'メモリ開放
                m_caoCtrl = Nothing
            End If
            Return False
        End Try

        Return True
    End Function
#End Region

#Region "Robot接続解除"
    ''' <summary>
    ''' Any exception from the removals returns False. Fields already set to Nothing before the
    ''' failure stay cleared.
    ''' </summary>
    Public Function DisconnectRobot() As Boolean
        If (m_caoEng Is Nothing) Then Return False

        Try
            'Robot Object
            If (Not (m_caoRob Is Nothing)) Then
                m_caoCtrl.Robots.Remove(m_caoRob.Index)                         'Robot Remove
                ReleaseCom(m_caoRob)   'メモリ開放
                m_caoRob = Nothing
            End If

            'Controller
            m_caoEng.Workspaces.Item(0).Controllers.Remove(m_caoCtrl.Index)     'Controller Remove
            ReleaseCom(m_caoCtrl)  'メモリ開放
            m_caoCtrl = Nothing

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "現在位置の取得"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 現在位置の取得
    ''' </summary>
    ''' <param name="vntPos">(O)  : Robotの現在位置(X,Y,Z,OX,OY,OZ),Fig,Hand</param>
    ''' <returns>
    ''' True  = 完了<br/>
    ''' False = エラー発生
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Public Function GetCurrentPos(ByRef vntPos As Object) As Boolean
        ' Both start as a non-array value, so the array checks below fail unless GetRobotVariable
        ' replaces them.
        Dim vntCrd As Object = VariantType.Empty   '現在の座標[mm/deg](X,Y,Z,Rx,Ry,Rz)
        Dim vntRP As Object = VariantType.Empty    'Fig,Hand,Ext1~3

        ' Any late-bound or conversion error below, such as a missing Length member, jumps to
        ' ErrorExit and yields False.
        On Error GoTo ErrorExit

        '現在のRobot位置
        If Not GetRobotVariable("@CURRENT_POSITION", vntCrd) Then Return False
        '現在のRobot角度(Fig,Hand)
        If Not GetRobotVariable("@CURRENT_ANGLE", vntRP) Then Return False

        ' Or does not short-circuit, so a non-array value still evaluates .length. That throws and
        ' reaches ErrorExit, so the result is False either way. For example, a 6-element position
        ' array fails here, while a 7-element one passes.
        If ((VarType(vntCrd) And VariantType.Array) = 0) Or (vntCrd.length < 7) Then
            Return False
        End If
        If ((VarType(vntRP) And VariantType.Array) = 0) Or (vntRP.length < 8) Then
            Return False
        End If

        ' Result layout: 9 doubles, the first 7 position elements (X..Rz and the seventh element)
        ' followed by elements 6 and 7 of the angle array. Each element is converted to Double,
        ' and a value that cannot convert goes to ErrorExit.
        vntPos = New Double() {vntCrd(0), vntCrd(1), vntCrd(2), vntCrd(3), vntCrd(4), vntCrd(5), vntCrd(6), vntRP(6), vntRP(7)}

        Return True

ErrorExit:
        Return False
    End Function
#End Region

#Region "RobotConのVariableデータの取得"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 変数値の取得
    ''' </summary>
    ''' <param name="sType">(I)  : 変数型(See "Type of Variable")</param>
    ''' <param name="iID">(I)  : 変数ID(0-99999)</param>
    ''' <param name="vntData">(O)  : 取得データ</param>
    ''' <returns>
    ''' True  = 完了<br/>
    ''' False = エラー発生、または処理未完了
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Public Function GetCtrlVariable(ByVal sType As String, ByVal iID As Integer, ByRef vntData As Object) As Boolean
        ' Stays Nothing if AddVariable throws, so the cleanup at ErrorExit only removes a variable
        ' that was really created.
        Dim caoVar As CaoVariable = Nothing
        GetCtrlVariable = False
        ' There is no Exit before ErrorExit. The success path falls through into the cleanup, so
        ' the temporary variable is removed on success and on error alike.
        On Error GoTo ErrorExit

        If (m_caoCtrl Is Nothing) Then Exit Function

        caoVar = m_caoCtrl.AddVariable(sType)
        ' The ID selects which element of the sType variable is read. Value is read only after the
        ' ID is set.
        caoVar.ID = iID
        vntData = caoVar.Value
        ' Set before the cleanup runs, so a successful read reports True even though the cleanup
        ' follows.
        GetCtrlVariable = True

ErrorExit:
        If Not caoVar Is Nothing Then
            m_caoCtrl.Variables.Remove(caoVar.Index)                'Variable Remove
            ReleaseCom(caoVar)     'メモリ開放
            caoVar = Nothing
        End If
    End Function
#End Region

#Region "変数値の設定"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 変数値の設定
    ''' </summary>
    ''' <param name="sType">(I)  : 変数型(See "Type of Variable")</param>
    ''' <param name="iID">(I)  : 変数ID</param>
    ''' <param name="vntNewData">(I)  : 設定データ</param>
    ''' <returns>
    ''' True  = 設定完了<br/>
    ''' False = エラー発生または未完了
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Public Function SetCtrlVariable(ByVal sType As String, ByVal iID As Integer, vntNewData As Object) As Boolean
        Dim caoVar As CaoVariable = Nothing
        SetCtrlVariable = False
        On Error GoTo ErrorExit

        ' With no controller the function leaves here, before any variable exists, returning the
        ' False set above.
        If (m_caoCtrl Is Nothing) Then Exit Function

        caoVar = m_caoCtrl.AddVariable(sType)
        caoVar.ID = iID
        ' The write happens when Value is assigned. If it throws, the return value stays False and
        ' the variable is still removed at ErrorExit.
        caoVar.Value = vntNewData
        SetCtrlVariable = True

ErrorExit:
        If Not caoVar Is Nothing Then
            m_caoCtrl.Variables.Remove(caoVar.Index)                'Variable Remove
            ReleaseCom(caoVar)     'メモリ開放
            caoVar = Nothing
        End If

    End Function
#End Region

#Region "RobotVariableのデータの取得"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 変数値の取得
    ''' </summary>
    ''' <param name="sName">(I)  : 変数名(See "Type of Variable")</param>
    ''' <param name="vntData">(O)  : 取得データ</param>
    ''' <returns>
    ''' True  = 完了<br/>
    ''' False = エラー発生、または処理未完了
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Public Function GetRobotVariable(ByVal sName As String, ByRef vntData As Object) As Boolean
        Dim caoVar As CaoVariable = Nothing
        GetRobotVariable = False
        On Error GoTo ErrorExit

        ' Robot variables are looked up by name alone, with no ID, and need m_caoRob rather than
        ' the controller.
        If (m_caoRob Is Nothing) Then Exit Function

        caoVar = m_caoRob.AddVariable(sName)
        ' The value is copied out before the variable object is removed at ErrorExit.
        vntData = caoVar.Value
        GetRobotVariable = True

ErrorExit:
        If Not caoVar Is Nothing Then
            m_caoRob.Variables.Remove(caoVar.Index)                 'Variable Remove
            ReleaseCom(caoVar)     'メモリ開放
            caoVar = Nothing
        End If

    End Function
#End Region

#Region "経路作成"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 経路作成
    ''' </summary>
    ''' <param name="TeachPos">(I)  : ティーチングデータ</param>
    ''' <param name="AreaInfo">(I)  : エリア情報データ</param>
    ''' <param name="iPointCount">(I)  : 補助点の数</param>
    ''' <param name="dblSpeed">(I)  : 速度</param>
    ''' <param name="dblCoef">(I)  : 補間係数</param>
    ''' <param name="MovePos">(O)  : 生成されたMoveデータ</param>
    ''' <returns>
    ''' True  = 正常終了<br/>False = 異常終了
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Public Function Generate(ByVal TeachPos() As Object, ByVal AreaInfo() As Object, ByVal iPointCount As Integer, ByVal dblSpeed As Double, ByVal dblCoef As Double, ByRef MovePos() As Object) As Boolean
        Try
            ' All five inputs travel as one object array in the order the command expects. The
            ' command's return value becomes MovePos. If m_caoRob is Nothing, the call throws and
            ' ends up in the catch.
            MovePos = m_caoRob.Execute("GenerateNonStopPath", New Object() {TeachPos, AreaInfo, iPointCount, dblSpeed, dblCoef})
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "OrbitGenarate")
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Variableのサイズを取得"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' バリアブルの長さ
    ''' </summary>
    ''' <param name="strType">(I)  : 変数型(See "Type of Variable")</param>
    ''' <returns>
    ''' バリアブルの長さ<br/>
    ''' エラー発生時は-1を返す
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Public Function GetVariableSize(ByVal strType As String) As Long
        Dim caoVar As CaoVariable = Nothing
        ' -1 is the result whenever no controller is held or any step throws before the assignment
        ' below.
        GetVariableSize = -1
        On Error GoTo ErrorExit

        If (m_caoCtrl Is Nothing) Then Exit Function

        ' The name is built from the type, so strType "X" queries "@VAR_X_LEN".
        caoVar = m_caoCtrl.AddVariable("@VAR_" & strType & "_LEN")
        GetVariableSize = CLng(caoVar.Value)

ErrorExit:
        If Not caoVar Is Nothing Then
            m_caoCtrl.Variables.Remove(caoVar.Index)                'Variable Remove
            ReleaseCom(caoVar)     'メモリ開放
            caoVar = Nothing
        End If

    End Function
#End Region

#Region "ALIGNMENTパラメータを元にした位置の計算"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 現在位置のALIGNMENT後の位置を取得する
    ''' </summary>
    ''' <param name="dblPos">(I)  : ALIGNMENT前の位置(X,Y,Z,OX,OY,OZ,Fig)</param>
    ''' <param name="dblAlignmentPos">(O)  : ALIGNMEND後の位置(X,Y,Z,OX,OY,OZ,Fig)</param>
    Public Function SetAlignmentPos(ByVal dblPos As Double(), ByRef dblAlignmentPos As Double()) As Boolean
        ' Rows 0-2 hold the N, O and A direction vectors and row 3 holds the position. Only
        ' columns 0-2 are used.
        Dim sMatrix(4, 3) As Double         '理論位置変換マトリックス
        Dim sAMatrix(4, 3) As Double        '直行度補正マトリックス
        Dim sResMatrix(4, 3) As Double      '直行度補正して理論位置セットマトリックス
        Dim dblTmpPutPos() As Double        '元データを元に生成
        Dim dblTmpAlignmentPos() As Double  '直行度補正データを元に生成
        Dim dblCnvTmp As Double
        Dim i As Long
        Dim j As Long

        Try
            '通常時ALIGNMENT位置Ｂの計算
            '直行度補正位置のマトリックス計算
            dblTmpAlignmentPos = m_caoRob.Execute("P2T", "P(" &
                                            m_sngAlignment(0) & ", " & m_sngAlignment(1) & ", " & m_sngAlignment(2) & ", " &
                                            m_sngAlignment(3) & ", " & m_sngAlignment(4) & ", " & m_sngAlignment(5) & ", " &
                                            m_sngAlignment(6) & ")")
            ' P2T must return at least 10 elements: position at 0-2, O vector at 3-5, A vector at
            ' 6-8, and a ninth-index element.
            If UBound(dblTmpAlignmentPos) < 9 Then Return False

            '元の位置のマトリックス計算
            dblTmpPutPos = m_caoRob.Execute("P2T", "P(" &
                                            dblPos(0) & ", " & dblPos(1) & ", " & dblPos(2) & ", " &
                                            dblPos(3) & ", " & dblPos(4) & ", " & dblPos(5) & ", " &
                                            dblPos(6) & ")")
            If UBound(dblTmpPutPos) < 9 Then Return False

            '理論位置にズレ量を加える
            For i = 0 To 2
                ' N is built as O × A. For i = 0 this is O(1)*A(2) - O(2)*A(1), the x component of
                ' the cross product.
                sMatrix(0, i) = dblTmpPutPos((i + 1) Mod 3 + 3) * dblTmpPutPos((i + 2) Mod 3 + 6) - dblTmpPutPos((i + 2) Mod 3 + 3) * dblTmpPutPos((i + 1) Mod 3 + 6)
                sMatrix(1, i) = dblTmpPutPos(i + 3)
                sMatrix(2, i) = dblTmpPutPos(i + 6)
                sMatrix(3, i) = dblTmpPutPos(i)
                sAMatrix(0, i) = dblTmpAlignmentPos((i + 1) Mod 3 + 3) * dblTmpAlignmentPos((i + 2) Mod 3 + 6) - dblTmpAlignmentPos((i + 2) Mod 3 + 3) * dblTmpAlignmentPos((i + 1) Mod 3 + 6)
                sAMatrix(1, i) = dblTmpAlignmentPos(i + 3)
                sAMatrix(2, i) = dblTmpAlignmentPos(i + 6)
                sAMatrix(3, i) = dblTmpAlignmentPos(i)
            Next i

            ' Each row of the input pose is re-expressed in the alignment frame: row times the
            ' alignment rotation, with rows N, O, A. With an identity alignment, where O =
            ' (0,1,0), A = (0,0,1) and the position is 0, N comes out as (1,0,0) and the result
            ' equals the input.
            For j = 0 To 2
                For i = 0 To 2
                    sResMatrix(i, j) = sAMatrix(0, j) * sMatrix(i, 0) + sAMatrix(1, j) * sMatrix(i, 1) + sAMatrix(2, j) * sMatrix(i, 2)
                Next i
                ' The position is rotated the same way and then shifted by the alignment position.
                ' For example, with identity rotation and alignment position (10,0,0), X grows by
                ' 10.
                sResMatrix(3, j) = sAMatrix(0, j) * sMatrix(3, 0) + sAMatrix(1, j) * sMatrix(3, 1) + sAMatrix(2, j) * sMatrix(3, 2) + sAMatrix(3, j)
            Next j

            'Place位置
            Dim Prv(9) As Double
            Prv(0) = sResMatrix(3, 0)
            Prv(1) = sResMatrix(3, 1)
            Prv(2) = sResMatrix(3, 2)
            Prv(3) = sResMatrix(1, 0)
            Prv(4) = sResMatrix(1, 1)
            Prv(5) = sResMatrix(1, 2)
            Prv(6) = sResMatrix(2, 0)
            Prv(7) = sResMatrix(2, 1)
            Prv(8) = sResMatrix(2, 2)
            ' Only O, A and the position go back to the robot; T2P rebuilds the rest. The last
            ' element is -1.
            Prv(9) = -1
            '座標の格納
            Dim strPos As String
            strPos = "T(" & Prv(0) & "," & Prv(1) & "," & Prv(2) & "," & Prv(3) & "," & Prv(4) & "," & Prv(5) & "," & Prv(6) & "," & Prv(7) & "," & Prv(8) & "," & Prv(9) & ")"
            dblAlignmentPos = m_caoRob.Execute("T2P", strPos)
            ' The input's own fig is copied in first, so figCheck's -1 test depends only on the
            ' input fig; an input fig of -1 makes this method return False.
            dblAlignmentPos(6) = dblPos(6)
            'フィグ・ハンド補正(当初の原点位置データを元に行なう)
            If figCheck(dblPos, dblAlignmentPos, dblCnvTmp) = False Then
                Return False
            End If
            ' figCheck also writes into this same array through Nxt, but the value it returns is
            ' stored explicitly here.
            dblAlignmentPos(6) = dblCnvTmp
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "位置のFig(ハンド)表裏チェック"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Figチェック
    ''' </summary>
    ''' <param name="Prv">(I)  : 比較元位置</param>
    ''' <param name="Nxt">(O)  : チェック位置</param>
    ''' <param name="newFig">(O)  : 補正後のFig位置</param>
    ''' <returns>True/False</returns>
    ''' <remarks>
    ''' ・正常終了時は真を返します。<br/>
    ''' ・異常終了時は偽を返します。
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function figCheck(ByVal Prv As Double(), ByVal Nxt As Double(), ByRef newFig As Double) As Boolean
        Dim Prvj() As Double
        Dim Nxtj() As Double
        Dim strPos As String

        Dim dblFig As Double

        Try
            'Fig情報に「-1」が設定されていない場合
            If (Prv(6) <> -1 And Nxt(6) <> -1) Then

                strPos = "P(" &
                        Prv(0) & "," & Prv(1) & "," & Prv(2) & "," &
                        Prv(3) & "," & Prv(4) & "," & Prv(5) & "," &
                        Prv(6) & ")"
                Prvj = m_caoRob.P2J(strPos)

                strPos = "P(" &
                        Nxt(0) & "," & Nxt(1) & "," & Nxt(2) & "," &
                        Nxt(3) & "," & Nxt(4) & "," & Nxt(5) & "," &
                        Nxt(6) & ")"
                Nxtj = m_caoRob.P2J(strPos)

                'CheckされたデータのJ1に対して、身体の遠い方とする
                If (Math.Abs(Nxtj(0) - Prvj(0)) > 90) Then
                    dblFig = Nxt(6)
                    If (CLng(dblFig) And 1) = 1 Then
                        ' The clear masks keep only the low 8 bits, so any fig bit above 128 is
                        ' lost whenever a clear branch runs.
                        dblFig = CLng(dblFig) And 254
                    Else
                        dblFig = CLng(dblFig) Or 1
                    End If
                    If (CLng(dblFig) And 2) = 2 Then
                        dblFig = CLng(dblFig) And 253
                    Else
                        dblFig = CLng(dblFig) Or 2
                    End If
                    If (CLng(dblFig) And 4) = 4 Then
                        dblFig = CLng(dblFig) And 251
                    Else
                        dblFig = CLng(dblFig) Or 4
                    End If
                    Nxt(6) = dblFig

                    'Check移動先をnewJVを元に修正
                    strPos = "P(" &
                            Nxt(0) & "," & Nxt(1) & "," & Nxt(2) & "," &
                            Nxt(3) & "," & Nxt(4) & "," & Nxt(5) & "," &
                            Nxt(6) & ")"
                    ' Joints are recomputed after each flip, so the J4 and J6 tests below compare
                    ' against the corrected pose. The order J1, J4, J6 therefore matters.
                    Nxtj = m_caoRob.P2J(strPos)

                End If

                'Checkされたデータのj4に若干のマージンをとる
                If (Math.Abs(Nxtj(3) - Prvj(3)) > 90) Then
                    dblFig = Nxt(6)
                    If (CLng(dblFig) And 16) = 16 Then
                        dblFig = CLng(dblFig) And 239
                    Else
                        dblFig = CLng(dblFig) Or 16
                    End If
                    Nxt(6) = dblFig

                    'Check移動先をnewJVを元に修正
                    strPos = "P(" &
                            Nxt(0) & "," & Nxt(1) & "," & Nxt(2) & "," &
                            Nxt(3) & "," & Nxt(4) & "," & Nxt(5) & "," &
                            Nxt(6) & ")"
                    Nxtj = m_caoRob.P2J(strPos)

                End If

                'Checkされたデータのj6に若干のマージンをとる
                If (Math.Abs(Nxtj(5) - Prvj(5)) > 90) Then
                    dblFig = Nxt(6)
                    If (CLng(dblFig) And 8) = 8 Then
                        dblFig = CLng(dblFig) And 247
                    Else
                        dblFig = CLng(dblFig) Or 8
                    End If
                    Nxt(6) = dblFig

                    'Check移動先をnewJVを元に修正
                    strPos = "P(" &
                            Nxt(0) & "," & Nxt(1) & "," & Nxt(2) & "," &
                            Nxt(3) & "," & Nxt(4) & "," & Nxt(5) & "," &
                            Nxt(6) & ")"
                    Nxtj = m_caoRob.P2J(strPos)

                End If

                ' If none of the three checks fired, this is the fig Nxt arrived with.
                newFig = Nxt(6)

            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
#End Region

End Class
