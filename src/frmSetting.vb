Public Class frmSetting

    ''' <summary>
    ''' Recomputes the variable area sizes from the entered product and point counts and lists them;
    ''' setProjectInfo changes the globals before the grid is rebuilt.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        '///////////////////////////////////////////////////////////////////////////////////
        '機能：製品とポイントの最大数サイズ設定イベントプロシージャ関数
        '引数：sender As System.Object ： イベントソース 
        '      e As EventArgs ： イベント引数
        '戻り値：なし
        '補足: 新しいデフォールト値の新しいプロジェクト用を作る
        '///////////////////////////////////////////////////////////////////////////////////
        Dim lProductCnt As Long
        Dim lPointCnt As Long
        Dim varSize As Object = Nothing

        Try
            lProductCnt = CLng(Me.txtJobCnt.Text)
            lPointCnt = CLng(Me.txtPointCnt.Text)

            '製品用の新しいデフォールト値の新しいプロジェクト用を作る
            If setProjectInfo(lProductCnt, lPointCnt, varSize) = False Then
                MsgBox(My.Resources.STR_FAILED_TO_SET_JOBS_OR_INSPECTION, MsgBoxStyle.Critical, "NPManager")
                Exit Sub
            End If

            ' The grid is cleared first so repeated clicks show a single set of four rows, in the I,
            ' F, P, S order in which setProjectInfo fills VarSize.
            'リストをクリア
            grdVarSize.Rows.Clear()

            'すべてのタイプのサイズ情報をリスト
            grdVarSize.Rows.Add(New Object() {"I", varSize(0)})
            grdVarSize.Rows.Add(New Object() {"F", varSize(1)})
            grdVarSize.Rows.Add(New Object() {"P", varSize(2)})
            grdVarSize.Rows.Add(New Object() {"S", varSize(3)})

            'サイズ情報を書き換える
            MsgBox(My.Resources.STR_CHANGE_GVARS_SIZE, MsgBoxStyle.OkOnly, "NPManager")
        Catch ex As Exception
            MsgBox(My.Resources.STR_FAILED_TO_SET_JOBS_OR_INSPECTION, MsgBoxStyle.Critical, "NPManager")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the current maximums; the grid stays empty until OK computes the sizes.
    ''' </summary>
    Private Sub frmSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '///////////////////////////////////////////////////////////////////////////////////
        '機能：フォームのロードイベントプロシージャ関数
        '引数：sender As System.Objec ： イベントソース
        '      e As EventArgs ： イベント引数
        '戻り値：なし
        '補足：製品とポイントの最大数をテキストボックスに表示して、一覧をクリアする
        '///////////////////////////////////////////////////////////////////////////////////

        Me.txtJobCnt.Text = m_lProductCntMax
        Me.txtPointCnt.Text = m_lPointCntMax

        '一覧に表示されているすべてのデータをクリア
        Me.grdVarSize.Rows.Clear()

    End Sub

End Class
