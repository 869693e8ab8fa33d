' Adapts a KMJoumonAPI control object to ITemplateConverter, converting stored biometric templates
' between the PPC form and the application's internal form. Call init first to create the object.
' Both conversion methods then pass the template to the same API call with a direction flag, and
' Dispose drops the reference. Blank input returns an empty string before the API object is used.
Imports System

Imports DRADEVIO.bt.Library.UserAuth
Public Class CTemplateConverter
    Implements DRADEVIO.bt.Library.UserAuth.ITemplateConverter

    ''' <summary>
    ''' Created by init and set to Nothing by Dispose, so the conversion methods need a successful
    ''' init beforehand.
    ''' </summary>
    Private m_Joumon As KMJoumonAPI.CJoumonControlClass


    ''' <summary>
    ''' テンプレートコンバータの初期化
    ''' </summary>
    ''' <returns>
    ''' 初期化に成功した場合True、失敗した場合False。
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function init() As Boolean Implements ITemplateConverter.init
        Try
            ' If construction fails, init reports False instead of passing the exception on.
            m_Joumon = New KMJoumonAPI.CJoumonControlClass()
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' PPC保存用テンプレートからアプリケーション内部使用向けテンプレートへのコンバート
    ''' </summary>
    ''' <param name="source">
    ''' 1. PPCの中で保存に利用されているテンプレート<br/>
    ''' 2. BASE64文字列。[+][/][=]を含んでもよい。(BASE64 URLセーフで使用する印字可能なキャラクタであることが必要)<br/><br/></param>
    ''' <returns>
    ''' アプリケーション内部向けテンプレート形式をもらえればよい。
    ''' </returns>
    ''' <remarks>
    ''' 入出力形式はBASE64 URLセーフで使用する印字可能なキャラクタであることが必要。xmlのタグ間に入れる場合や、DBに保存する時に、特別な注意が不要となるためです。<br/>
    ''' 処理に失敗した場合、空の文字列を返却すること。
    ''' </remarks>
    Public Function ConvertPPCtoX86(ByVal source As String) As String Implements ITemplateConverter.ConvertPPCtoX86
        ' Whitespace-only input counts as blank: "   " trims to "" and returns "" at once.
        If source Is Nothing OrElse "".Equals(source.Trim()) Then
            Return ""
        End If
        ' The API result is returned unchanged, and exceptions from the call are not caught here.
        Return m_Joumon.ConvertMfpStoredTemplate(source, KMJoumonAPI.ConvertDirectionEnum.PPCtoX86)
    End Function

    ''' <summary>
    ''' アプリケーション内部向けテンプレートからPPC保存用テンプレートへのコンバート
    ''' </summary>
    ''' <param name="source">
    ''' 1. PPCの中で保存に利用されているテンプレート<br/>
    ''' 2. BASE64文字列。[+][/][=]を含んでもよい。(BASE64 URLセーフで使用する印字可能なキャラクタであることが必要)<br/></param>
    ''' <returns>
    ''' アプリケーション内部向けテンプレート形式をもらえればよい。<br/>
    ''' </returns>
    ''' <remarks>
    ''' 入出力形式はBASE64 URLセーフで使用する印字可能なキャラクタであることが必要。xmlのタグ間に入れる場合や、DBに保存する時に、特別な注意が不要となるためです。<br/>
    ''' 処理に失敗した場合、空の文字列を返却すること。
    ''' </remarks>
    Public Function ConvertX86toPPC(ByVal source As String) As String Implements ITemplateConverter.ConvertX86toPPC
        If source Is Nothing OrElse "".Equals(source.Trim()) Then
            Return ""
        End If
        ' Mirrors ConvertPPCtoX86 and differs only in the direction flag.
        Return m_Joumon.ConvertMfpStoredTemplate(source, KMJoumonAPI.ConvertDirectionEnum.X86toPPC)
    End Function

    ''' <summary>
    ''' テンプレートコンバータの後処理。
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub Dispose() Implements ITemplateConverter.Dispose
        ' Only the reference is released here, and calling init again creates a new object.
        m_Joumon = Nothing
    End Sub

End Class
