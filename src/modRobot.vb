''' <summary>
''' Holds CAO provider names, variable-name patterns and the shared index layout of the controller's
''' global variables. The index fields are mutable module globals derived from SYS_VAL_AREA and
''' DEF_VAL_OFFSET. SetDefaultVal restores them. setProjectInfo records a product and point count
''' and computes one start index per variable type for forms to display.
''' </summary>
Module modRobot

    '--------------------------------------------------------------------
    '   復会定数
    '--------------------------------------------------------------------
    Public Const CAO_PROV_NETWORC_NAME As String = "CaoProv.DENSO.NetwoRC"
    Public Const CAO_PROV_RC8_NAME As String = "CaoProv.DENSO.RC8"

    Public Const VARNAME_INT As String = "I*"
    Public Const VARNAME_FLT As String = "F*"
    Public Const VARNAME_VEC As String = "V*"
    Public Const VARNAME_POS As String = "P*"
    Public Const VARNAME_JNT As String = "J*"
    Public Const VARNAME_DBL As String = "D*"
    Public Const VARNAME_TRN As String = "T*"
    Public Const VARNAME_STR As String = "S*"
    Public Const VARNAME_CNF_ITP As String = "_ITP*"
    Public Const VARNAME_CNF_PAC As String = "_PAC*"
    Public Const VARNAME_CNF_ARM As String = "_ARM*"
    Public Const VARNAME_CNF_SRV As String = "_SRV*"
    Public Const VARNAME_CNF_SPD As String = "_SPD*"
    Public Const VARNAME_CNF_VIS As String = "_VIS*"
    Public Const VARNAME_CNF_COM As String = "_COM*"

    '--------------------------------------------------------------------
    '   ロボコントローラの最大サイズ数の確定
    '--------------------------------------------------------------------
    Public Const SYS_VAL_AREA As Integer = 50             'ロボコントローラ中のシステム変数の総数
    ''' <summary>
    ''' This is a field, not a constant, so SetDefaultVal can reassign it. The IDX_ initializers
    ''' below read it only at module start, so changing it alone shifts no derived index.
    ''' </summary>
    Public DEF_VAL_OFFSET As Integer = 100                '作業変数領域のオフセット
    Public DEF_PRODUCTS_MAX As Integer = 10                '最大製品数
    Public DEF_POINTS_MAX As Integer = 200                '作業変数でサポートするポイントの最大数

    ' 作業という変数のインデックス
    ' INT Variables index (例:  VAL_I[20 + DEF_VAL_OFFSET])
    Public IDX_I_VAL_OFFSET_I As Integer = 11
    Public IDX_I_VAL_OFFSET_F As Integer = 12
    Public IDX_I_VAL_OFFSET_P As Integer = 13
    Public IDX_I_VAL_OFFSET_S As Integer = 14
    ''' <summary>
    ''' With SYS_VAL_AREA 50 and DEF_VAL_OFFSET 100, these five sit at 151 to 155, just after the
    ''' base of 150 used by the F, P and S areas.
    ''' </summary>
    Public IDX_I_PRODUCTS_CNT_MAX As Integer = SYS_VAL_AREA + DEF_VAL_OFFSET + 1
    Public IDX_I_POINTS_CNT_MAX As Integer = SYS_VAL_AREA + DEF_VAL_OFFSET + 2
    Public IDX_I_PRODUCTS_CNT As Integer = SYS_VAL_AREA + DEF_VAL_OFFSET + 3
    Public IDX_I_ACTIVE_PRODUCT As Integer = SYS_VAL_AREA + DEF_VAL_OFFSET + 4
    Public IDX_I_PRODUCT_POINTS As Integer = SYS_VAL_AREA + DEF_VAL_OFFSET + 5
    Public IDX_I_START As Integer = IDX_I_PRODUCT_POINTS + DEF_PRODUCTS_MAX	' This code and below are calculated using setProjectInfo.

    ' FLT Variables index
    Public IDX_F_ACTIVE_J7 As Integer = 49
    Public IDX_F_ACTIVE_J8 As Integer = 50
    Public IDX_F_START As Integer = SYS_VAL_AREA + DEF_VAL_OFFSET

    ' PAL Variables index
    Public IDX_P_ALIGNMENT As Integer = 20
    Public IDX_P_ACTIVE_POS As Integer = 50
    Public IDX_P_START As Integer = SYS_VAL_AREA + DEF_VAL_OFFSET

    ' STR Variables index
    Public IDX_S_START As Integer = SYS_VAL_AREA + DEF_VAL_OFFSET

    ' 各プロジェクトの件数
    Public m_lProductCnt As Integer = 0

    ' サイズ
    Public m_lUser_I As Integer = DEF_VAL_OFFSET
    Public m_lUser_F As Integer = DEF_VAL_OFFSET
    Public m_lUser_V As Integer = DEF_VAL_OFFSET
    Public m_lUser_P As Integer = DEF_VAL_OFFSET
    Public m_lUser_S As Integer = DEF_VAL_OFFSET

    Public m_lProductCntMax As Integer = DEF_PRODUCTS_MAX
    Public m_lPointCntMax As Integer = DEF_POINTS_MAX

    ' 各変数インデックスの定数

    ' グローバル変数FLT 			
    Public Const ID_F_J7_TEACH_POS As Integer = 0			 	' J7 軸のベース値  Global_F[0]
    Public Const ID_F_J7_MOVE_POS As Integer = 1			 	' Global_F[1]
    Public Const ID_F_J8_TEACH_POS As Integer = 2			 	' J8 軸のベース値  Global_F[2]
    Public Const ID_F_J8_MOVE_POS As Integer = 3			 	' Global_F[3]
    ''' <summary>
    ''' Like ID_P_COUNT and ID_I_COUNT, this is a per-point slot multiplier in setProjectInfo.
    ''' </summary>
    Public Const ID_F_COUNT As Integer = 4				' Max counts

    ' P Variables indexes
    Public Const ID_P_TEACH_POS As Integer = 0			 	' P[0]: 位置を教える
    Public Const ID_P_AREA_INFO As Integer = 1			 	' P[1]: エリアベース領域
    Public Const ID_P_MOVE_INFO As Integer = 2			 	' P[2]: 現在フェーズの関連ポイント情報
    Public Const ID_P_MOVE_POS As Integer = 3			 	' P[3]
    Public Const ID_P_AREA_POS As Integer = 4			 	' P[4]
    Public Const ID_P_MOVE_INFO_CORRECT As Integer = 5		' P[5]
    Public Const ID_P_COUNT As Integer = 6

    ' 指定された変数の					
    ' I[ID_I_POINT_ID]: 現在の位置 
    Public Const ID_I_POINT_ID As Integer = 0			    ' I[ID_I_POINT_ID]: 現在の位置 
    Public Const ID_I_COUNT As Integer = 1				    ' Max counts    

    ' 映像（Alignment）  変数 Pallet[20]
    Public m_sngAlignment As Single() = {0, 0, 0, 0, 0, 0, 0}

    ' 全体の速度(速度 外部規定)
    Public m_dblSpeed As Double = 100

    ' 補正係数
    Public m_dblCoef As Double = 0.7

    'デフォールトのサイズが作られている
    Public Sub SetDefaultVal()
        ' The DEF_ values are restored first so that the IDX_ lines derive from them. Speed,
        ' coefficient, m_lProductCnt, the m_lUser_ sizes and the J7, J8, alignment and
        ' active-position indexes are not reset.
        DEF_VAL_OFFSET = 100
        DEF_PRODUCTS_MAX = 10
        DEF_POINTS_MAX = 200
        IDX_I_VAL_OFFSET_I = 11
        IDX_I_VAL_OFFSET_F = 12
        IDX_I_VAL_OFFSET_P = 13
        IDX_I_VAL_OFFSET_S = 14
        IDX_I_PRODUCTS_CNT_MAX = SYS_VAL_AREA + DEF_VAL_OFFSET + 1
        IDX_I_POINTS_CNT_MAX = SYS_VAL_AREA + DEF_VAL_OFFSET + 2
        IDX_I_PRODUCTS_CNT = SYS_VAL_AREA + DEF_VAL_OFFSET + 3
        IDX_I_ACTIVE_PRODUCT = SYS_VAL_AREA + DEF_VAL_OFFSET + 4
        IDX_I_PRODUCT_POINTS = SYS_VAL_AREA + DEF_VAL_OFFSET + 5
        ' This uses DEF_PRODUCTS_MAX where setProjectInfo uses m_lProductCntMax. With defaults,
        ' both give 155 + 10 = 165.
        IDX_I_START = IDX_I_PRODUCT_POINTS + DEF_PRODUCTS_MAX
        IDX_F_START = SYS_VAL_AREA + DEF_VAL_OFFSET
        IDX_P_START = SYS_VAL_AREA + DEF_VAL_OFFSET
        IDX_S_START = SYS_VAL_AREA + DEF_VAL_OFFSET
        m_lProductCntMax = DEF_PRODUCTS_MAX
        m_lPointCntMax = DEF_POINTS_MAX
        ' A new array is assigned, so code still holding the previous one keeps its values.
        m_sngAlignment = New Single() {0, 0, 0, 0, 0, 0, 0}
    End Sub

    'すべてのタイプの変量における段階的な計算されたインデックスおよび現在の最高記録を元に設定の最高記録、作業ごとのすべての新しい要素数、ポイント数を送る
    Public Function setProjectInfo(ByVal lProductCount As Long, ByVal lPointCount As Long, ByRef VarSize As Object()) As Boolean

        Dim lIStart As Long
        Dim lFStart As Long
        Dim lPStart As Long
        Dim lSStart As Long

        ' Each start is the base plus slots per point times points times products. With 10
        ' products and 200 points: I = 155 + 10 + 2000 = 2165, F = 150 + 8000 = 8150, P = 150 +
        ' 12000 = 12150, and S = 150 + 10 + 2000 = 2160. Zero products leaves each start at its
        ' base.
        lIStart = IDX_I_PRODUCT_POINTS + lProductCount + (lPointCount * ID_I_COUNT * lProductCount)
        lFStart = IDX_F_START + (lPointCount * ID_F_COUNT * lProductCount)
        lPStart = IDX_P_START + (lPointCount * ID_P_COUNT * lProductCount)
        lSStart = IDX_S_START + lProductCount + (lPointCount * lProductCount)

        '設定されたプロジェクト情報を取得
        m_lProductCntMax = lProductCount
        ' Both counts narrow from Long to Integer, so an out-of-range value throws
        ' OverflowException, which frmSetting catches. If the point count fails, the new product
        ' maximum has already been stored.
        m_lPointCntMax = lPointCount

        'グローバル変数のサイズ
        IDX_I_START = IDX_I_PRODUCT_POINTS + m_lProductCntMax
        ' The order I, F, P, S matches the rows frmSetting adds, and the ByRef argument receives
        ' this new array. IDX_I_START above excludes the per-point area counted in lIStart.
        VarSize = New Object() {lIStart, lFStart, lPStart, lSStart}

        ' Always True, so failures reach callers only as exceptions.
        Return True
    End Function

End Module
