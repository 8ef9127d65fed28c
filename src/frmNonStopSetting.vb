Public Class frmNonStopSetting

    ''' <summary>
    ''' Shows the current global speed and coefficient, so reopening the form displays the last
    ''' accepted values rather than the defaults.
    ''' </summary>
    Private Sub frmNonStopSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '///////////////////////////////////////////////////////////////////////////////////
        '機能：非停止設定フォームロードイベントプロシージャ関数
        '引数：sender AS System.Object ： イベントソース
        '      e AS EventArgs ： イベント引数
        '戻値：なし
        '補足：
        '        フォームがロードされた時に、
        '        externspeedとcoefの現在値をテキストボックスに格納
        '///////////////////////////////////////////////////////////////////////////////////

        txtExtSpeed.Text = m_dblSpeed
        txtCorrectCoef.Text = m_dblCoef

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        '///////////////////////////////////////////////////////////////////////////////////
        '機能：外部速度（ExtSpeed）および補正係数（Coef）の変更
        '引数：sender AS System.Object ： イベントソース
        '      e AS EventArgs ： イベント引数
        '戻値：なし
        '補足：
        '      ユーザーが入力した外部速度と補正係数を計算
        '      全体速度ファンクションに使用
        '///////////////////////////////////////////////////////////////////////////////////
        ' All four checks run before either global is written, so a rejected entry leaves both
        ' speed and coefficient unchanged.
        Try
            '数値以外の入力をチェック
            If Not IsNumeric(txtExtSpeed.Text) Then
                MsgBox(My.Resources.STR_INPUT_SPEED_NUM_DATA, MsgBoxStyle.Critical, "NPManager")
                Exit Sub
            End If
            If Not IsNumeric(txtCorrectCoef.Text) Then
                MsgBox(My.Resources.STR_INPUT_COEF_NUM_DATA, MsgBoxStyle.Critical, "NPManager")
                Exit Sub
            End If

            ' CDblを使用して速度（0から100）と次数（0から1）が正しい	
            If CDbl(txtExtSpeed.Text) < 0 Or CDbl(txtExtSpeed.Text) > 100 Then
                MsgBox(My.Resources.STR_INVALID_SPEED_DATA & vbCrLf & My.Resources.STR_TOTAL_SPEED, MsgBoxStyle.Critical, "NPManager")
                Exit Sub
            End If
            If CDbl(txtCorrectCoef.Text) < 0 Or CDbl(txtCorrectCoef.Text) > 1 Then
                MsgBox(My.Resources.STR_INVALID_COEF_DATA & vbCrLf & My.Resources.STR_COEF_DATA, MsgBoxStyle.Critical, "NPManager")
                Exit Sub
            End If

            ' Both bounds are inclusive, speed 0 to 100 and coefficient 0 to 1, so 100 and 0.7
            ' pass while 100.5 or 1.2 are rejected.
            m_dblSpeed = CDbl(txtExtSpeed.Text)
            m_dblCoef = CDbl(txtCorrectCoef.Text)

            ' Confirmation is shown only after both values have been stored.
            MsgBox(My.Resources.STR_CHANGED_SPEED_COEF, MsgBoxStyle.OkOnly, "NPManager")
        Catch ex As Exception
        End Try

    End Sub
End Class
