' Loads localized strings through one shared ResourceManager and writes them into a form's title
' and into the Text of its Label and Button controls. The shared constructor creates the manager
' and fills the list of control type names that receive text. SetResource(Form) turns the form's
' full type name into a key prefix and then walks the control tree recursively. Each key is built
' by joining parent keys and control names with underscores. A failed lookup yields an empty
' string, and any exception at form level is swallowed, so a bad key never stops the form from
' opening.
Imports System.Resources
Imports System.Windows.Forms
Imports System.Collections.Specialized
Imports System.Reflection

Public Class CResourceUtility

    ''' <summary>
    ''' Shared by every lookup; it is created once in the shared constructor and never replaced.
    ''' </summary>
    Private Shared rm As ResourceManager
    Private Const DEFAULT_NAMESPACE As String = "DRADEVIO_bt_Library_UserAuth_"
    ''' <summary>
    ''' Holds short type names as returned by GetType().Name, so only those exact types match; a
    ''' derived type with its own name is skipped.
    ''' </summary>
    Private Shared targetControlNameList As New StringCollection


#Region "メッセージのリソースIDテーブル"
    ''' <summary>
    ''' ResourceManagerの初期化
    ''' </summary>
    ''' <remarks></remarks>
    Shared Sub New()
        If rm Is Nothing Then
            ' The base name is fixed, and resources are resolved against the assembly returned by
            ' GetCallingAssembly when the type is first initialized.
            rm = New ResourceManager("DRADEVIO.bt.Library.UserAuth.Resources", System.Reflection.Assembly.GetCallingAssembly())
        End If

        ' The list is cleared before it is filled, so it always holds exactly these two names.
        targetControlNameList.Clear()
        targetControlNameList.Add("Label")
        targetControlNameList.Add("Button")

    End Sub
#End Region

#Region "メッセージ取得"
    ''' <summary>
    ''' Joins a parent key and a control name; for example, prefix "A" and control "Label1" give
    ''' "A_Label1".
    ''' </summary>
    Private Const RESOURCE_JOINT_FORMAT As String = "{0}_{1}"

    ''' <summary>
    ''' 指定されたリソースID(ResourceManager.GetStringに指定する値)の文字列を取得します
    ''' </summary>
    ''' <param name="resourceID">リソースID</param>
    ''' <returns>resourceIDに対応する文字列</returns>
    ''' <remarks></remarks>
    Public Shared Function GetResource(ByVal resourceID As String) As String
        Try
            ' Any exception raised by the lookup is turned into an empty string, so callers get a
            ' string and never an exception.
            Return rm.GetString(resourceID)
        Catch ex As Exception
            Return ""
        Finally
        End Try
    End Function

#End Region

#Region "フォームへのリソースの適用"
    ''' <summary>
    ''' フォームにリソース(文字列)を適用します
    ''' </summary>
    ''' <param name="target">対象フォーム(本クラスのSetResourceでは、targetにnothingも許容する)</param>
    ''' <remarks></remarks>
    Shared Sub SetResource(ByVal target As Form)
        Try
            If target Is Nothing Then
                Exit Sub
            End If

            Dim rootNamespace As String = target.GetType().FullName
            rootNamespace = rootNamespace.Replace("."c, "_"c)
            ' Example: type DRADEVIO.bt.Library.UserAuth.BiometricPlugin.JoumonMainForm becomes
            ' key BiometricPlugin_JoumonMainForm.
            If rootNamespace.StartsWith(DEFAULT_NAMESPACE) Then
                rootNamespace = rootNamespace.Substring(DEFAULT_NAMESPACE.Length)
            End If

            'フォーム自体のリソース
            target.Text = GetResource(rootNamespace)

            '子コントロールのリソース
            SetResource(rootNamespace, target.Controls)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 指定されたコントロール、及びグループボックス等によりまとめられた子コントロールにリソース文字列をロードする
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub SetResource(ByVal rootNamespace As String, ByVal targetControls As Control.ControlCollection)
        ' Guards the recursion so that a control reporting no child collection ends the walk.
        If targetControls Is Nothing Then
            Exit Sub
        End If
        Dim rootControlName As String
        Dim resourceid As String
        Dim item As Control
        For Each item In targetControls
            'リソースIDの組み立て
            rootControlName = item.Name
            ' A key is built for every control, even one that receives no text, because it becomes
            ' the prefix for the control's children: Label1 inside GroupBox1 gets
            ' "prefix_GroupBox1_Label1".
            resourceid = String.Format(RESOURCE_JOINT_FORMAT, rootNamespace, rootControlName)
            If isTargetControl(item) Then
                'リソース値の設定
                item.Text = GetResource(resourceid)
            End If
            'グループボックス他のネストしたコントロールも全て置換
            SetResource(resourceid, item.Controls)
        Next
    End Sub

    Private Shared Sub DEBUGRESOURCE(ByVal RESOURCEID As String, ByVal RESOURCE As String)
    End Sub
#End Region
    ''' <summary>
    ''' リソースをセットするコントロールかを判定する(本操作実行の際、基本的にセット対象となるコントロールは DropDown List、TextBox、Label、Button、MenuItem等のTextプロパティを持つコントロール)
    ''' </summary>
    ''' <param name="target">対象</param>
    ''' <returns>対象ならTrue(メソッドの性質上戻り値は使用している)</returns>
    ''' <remarks></remarks>
    Private Shared Function isTargetControl(ByVal target As Control) As Boolean
        ' Compares the exact runtime type name against the list, so a case-sensitive match on
        ' "Label" or "Button" is required.
        Dim controlType As String = target.GetType().Name
        If targetControlNameList.Contains(controlType) Then

            Return True
        End If
        Return False
    End Function

End Class
