Imports System.ComponentModel

Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' プロパティを名前で読み書きする共通処理です。DataRowViewなどの型記述子にも対応します。
    ''' </summary>
    Public Class SharedReflection

        Public Shared Function GetProperty(ByVal obj As Object, ByVal name As String) As Object
            ' An unknown name throws MissingMemberException from FindProperty instead of returning
            ' Nothing.
            Return FindProperty(obj, name).GetValue(obj)
        End Function

        Public Shared Sub SetProperty(ByVal obj As Object, ByVal name As String, ByVal value As Object)
            Dim pd = FindProperty(obj, name)
            ' The value is converted to the property type, or to its underlying type for a
            ' Nullable, so "12" sets an Integer? property to 12; Nothing is passed on unconverted.
            pd.SetValue(obj, If(value Is Nothing, Nothing, Convert.ChangeType(value, If(Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType))))
        End Sub

        ''' <summary>
        ''' データソースの項目にvalueMemberの値がvalueと等しいものがあればTrueです。
        ''' </summary>
        Public Shared Function IsListKey(ByVal dataSource As Object, ByVal valueMember As String, ByVal value As Object) As Boolean
            ' GetList turns an IListSource such as a DataTable into its list; Object.Equals
            ' compares boxed values, so an Integer 1 does not match a Long 1.
            Dim list = ListBindingHelper.GetList(dataSource)
            If TypeOf list Is IEnumerable Then
                For Each item In CType(list, IEnumerable)
                    If Object.Equals(GetProperty(item, valueMember), value) Then Return True
                Next
            End If
            Return False
        End Function

        Private Shared Function FindProperty(ByVal obj As Object, ByVal name As String) As PropertyDescriptor
            ' True makes the name match ignore case.
            Dim pd = TypeDescriptor.GetProperties(obj).Find(name, True)
            If pd Is Nothing Then
                Throw New MissingMemberException(obj.GetType().FullName, name)
            End If
            Return pd
        End Function

    End Class
End Namespace
