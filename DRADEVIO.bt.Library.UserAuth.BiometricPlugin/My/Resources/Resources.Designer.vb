Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DRADEVIO.bt.Library.UserAuth.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_btnCancel() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_btnCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_btnOK() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_btnOK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_btnStart() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_btnStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_ClearButton() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_ClearButton", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_lblDescription() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_lblDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_lblDescription3() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_lblDescription3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_lblResult() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_lblResult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_lblResultStatus() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_lblResultStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_lblTopDescription() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_lblTopDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_lblUserName_Acs() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_lblUserName_Acs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BiometricPlugin_JoumonMainForm_RunTestButton_Acs() As String
            Get
                Return ResourceManager.GetString("BiometricPlugin_JoumonMainForm_RunTestButton_Acs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_IN_CAPTURE() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_IN_CAPTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_NG_CONNECT_DEVICE() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_NG_CONNECT_DEVICE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_NG_START_CAPTURE() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_NG_START_CAPTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_OK() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_RESTART() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_RESTART", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_RUN_VERIFY() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_RUN_VERIFY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_START1() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_START1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_START2() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_START2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_TEST_FAIL() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_TEST_FAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_VERIFY_GOOD() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_VERIFY_GOOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_VERIFY_NOTGOOD() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_VERIFY_NOTGOOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ITEM_STATUS_VERIFY_VERYGOOD() As String
            Get
                Return ResourceManager.GetString("ITEM_STATUS_VERIFY_VERYGOOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE001() As String
            Get
                Return ResourceManager.GetString("NOT_USE001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE002() As String
            Get
                Return ResourceManager.GetString("NOT_USE002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE003() As String
            Get
                Return ResourceManager.GetString("NOT_USE003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE004() As String
            Get
                Return ResourceManager.GetString("NOT_USE004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE005() As String
            Get
                Return ResourceManager.GetString("NOT_USE005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE006() As String
            Get
                Return ResourceManager.GetString("NOT_USE006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE007() As String
            Get
                Return ResourceManager.GetString("NOT_USE007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE008() As String
            Get
                Return ResourceManager.GetString("NOT_USE008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE009() As String
            Get
                Return ResourceManager.GetString("NOT_USE009", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE010() As String
            Get
                Return ResourceManager.GetString("NOT_USE010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NOT_USE011() As String
            Get
                Return ResourceManager.GetString("NOT_USE011", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RESULT_STATUS_NG_DUPLICATE() As String
            Get
                Return ResourceManager.GetString("RESULT_STATUS_NG_DUPLICATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RESULT_STATUS_NG_SELECT_TEMPLATE() As String
            Get
                Return ResourceManager.GetString("RESULT_STATUS_NG_SELECT_TEMPLATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RESULT_STATUS_NOREGIST() As String
            Get
                Return ResourceManager.GetString("RESULT_STATUS_NOREGIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RESULT_STATUS_SUCCESS() As String
            Get
                Return ResourceManager.GetString("RESULT_STATUS_SUCCESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUSLIST_COL1() As String
            Get
                Return ResourceManager.GetString("STATUSLIST_COL1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUSLIST_COL2() As String
            Get
                Return ResourceManager.GetString("STATUSLIST_COL2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUSLIST_ROW1() As String
            Get
                Return ResourceManager.GetString("STATUSLIST_ROW1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUSLIST_ROW2() As String
            Get
                Return ResourceManager.GetString("STATUSLIST_ROW2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUSLIST_ROW3() As String
            Get
                Return ResourceManager.GetString("STATUSLIST_ROW3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUSLIST_ROW4() As String
            Get
                Return ResourceManager.GetString("STATUSLIST_ROW4", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
