Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("NPManager.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property STR_ALIGMENT_VALUE_WAS_CHANGED() As String
            Get
                Return ResourceManager.GetString("STR_ALIGMENT_VALUE_WAS_CHANGED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_CHANGE_GVARS_SIZE() As String
            Get
                Return ResourceManager.GetString("STR_CHANGE_GVARS_SIZE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_CHANGED_SPEED_COEF() As String
            Get
                Return ResourceManager.GetString("STR_CHANGED_SPEED_COEF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_COEF_DATA() As String
            Get
                Return ResourceManager.GetString("STR_COEF_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_CONNECTION_FAILED() As String
            Get
                Return ResourceManager.GetString("STR_CONNECTION_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_F_TYPE() As String
            Get
                Return ResourceManager.GetString("STR_F_TYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_FAILED_TO_SET_JOBS_OR_INSPECTION() As String
            Get
                Return ResourceManager.GetString("STR_FAILED_TO_SET_JOBS_OR_INSPECTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_GETCURPOS_FAILED() As String
            Get
                Return ResourceManager.GetString("STR_GETCURPOS_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_I_TYPE() As String
            Get
                Return ResourceManager.GetString("STR_I_TYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_INCREASE_NUM_OF_GVARS() As String
            Get
                Return ResourceManager.GetString("STR_INCREASE_NUM_OF_GVARS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_INPUT_COEF_NUM_DATA() As String
            Get
                Return ResourceManager.GetString("STR_INPUT_COEF_NUM_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_INPUT_INSPECTION_POINT_NAME() As String
            Get
                Return ResourceManager.GetString("STR_INPUT_INSPECTION_POINT_NAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_INPUT_JOB_NAME() As String
            Get
                Return ResourceManager.GetString("STR_INPUT_JOB_NAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_INPUT_SPEED_NUM_DATA() As String
            Get
                Return ResourceManager.GetString("STR_INPUT_SPEED_NUM_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_INVALID_COEF_DATA() As String
            Get
                Return ResourceManager.GetString("STR_INVALID_COEF_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_INVALID_SPEED_DATA() As String
            Get
                Return ResourceManager.GetString("STR_INVALID_SPEED_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_JOB() As String
            Get
                Return ResourceManager.GetString("STR_JOB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_NO_PROJECT_DATA() As String
            Get
                Return ResourceManager.GetString("STR_NO_PROJECT_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_NON_REG_JOB() As String
            Get
                Return ResourceManager.GetString("STR_NON_REG_JOB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_NON_REG_JOB_INFO() As String
            Get
                Return ResourceManager.GetString("STR_NON_REG_JOB_INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_P_TYPE() As String
            Get
                Return ResourceManager.GetString("STR_P_TYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_PROJECT_SAVING_FAILED() As String
            Get
                Return ResourceManager.GetString("STR_PROJECT_SAVING_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_PROJECT_WAS_RECEIVED() As String
            Get
                Return ResourceManager.GetString("STR_PROJECT_WAS_RECEIVED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_RC8CONN_FAILED() As String
            Get
                Return ResourceManager.GetString("STR_RC8CONN_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_RECEIVE_DATA_COMPLETED() As String
            Get
                Return ResourceManager.GetString("STR_RECEIVE_DATA_COMPLETED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_RECEIVE_DATA_FAILED() As String
            Get
                Return ResourceManager.GetString("STR_RECEIVE_DATA_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_RECEIVE_DATA_FROM_RC8() As String
            Get
                Return ResourceManager.GetString("STR_RECEIVE_DATA_FROM_RC8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_REQUIRED_AMOUNT_VARS() As String
            Get
                Return ResourceManager.GetString("STR_REQUIRED_AMOUNT_VARS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_S_TYPE() As String
            Get
                Return ResourceManager.GetString("STR_S_TYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_SELECT_INSPECTION_POINT_NAME() As String
            Get
                Return ResourceManager.GetString("STR_SELECT_INSPECTION_POINT_NAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_SELECT_JOB() As String
            Get
                Return ResourceManager.GetString("STR_SELECT_JOB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_SEND_DATA_FAILED() As String
            Get
                Return ResourceManager.GetString("STR_SEND_DATA_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_SEND_DATA_TO_RC8() As String
            Get
                Return ResourceManager.GetString("STR_SEND_DATA_TO_RC8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_SEND_JOB_DATA_COMPLETED() As String
            Get
                Return ResourceManager.GetString("STR_SEND_JOB_DATA_COMPLETED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_SEND_JOB_DATA_FAILED() As String
            Get
                Return ResourceManager.GetString("STR_SEND_JOB_DATA_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_SET_SPEED_COEF() As String
            Get
                Return ResourceManager.GetString("STR_SET_SPEED_COEF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_TOTAL_SPEED() As String
            Get
                Return ResourceManager.GetString("STR_TOTAL_SPEED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_TRAJECTORY_GEN_FAILED() As String
            Get
                Return ResourceManager.GetString("STR_TRAJECTORY_GEN_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_TRANSFER_COMPLETED() As String
            Get
                Return ResourceManager.GetString("STR_TRANSFER_COMPLETED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_TRANSFER_TRAJECTORY_COMPLETED() As String
            Get
                Return ResourceManager.GetString("STR_TRANSFER_TRAJECTORY_COMPLETED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_UPPER_LIMITED_INSPECTION_POINTS() As String
            Get
                Return ResourceManager.GetString("STR_UPPER_LIMITED_INSPECTION_POINTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_UPPER_LIMITED_OF_JOBS() As String
            Get
                Return ResourceManager.GetString("STR_UPPER_LIMITED_OF_JOBS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_WANT_TO_CHANGE_DATA() As String
            Get
                Return ResourceManager.GetString("STR_WANT_TO_CHANGE_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_WANT_TO_DELETE_CUR_DATA() As String
            Get
                Return ResourceManager.GetString("STR_WANT_TO_DELETE_CUR_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_WANT_TO_DELETE_JOB() As String
            Get
                Return ResourceManager.GetString("STR_WANT_TO_DELETE_JOB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_WANT_TO_DELETE_POINT() As String
            Get
                Return ResourceManager.GetString("STR_WANT_TO_DELETE_POINT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_WANT_TO_RECEIVE_PROJECT() As String
            Get
                Return ResourceManager.GetString("STR_WANT_TO_RECEIVE_PROJECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_WANT_TO_SAVE_PROJECT() As String
            Get
                Return ResourceManager.GetString("STR_WANT_TO_SAVE_PROJECT", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
