' GrapeCity ElTabelle の TemplateData (MultiRowSheet の列テンプレート) の代替。
' 文字列から作る: 列を ";" で区切り、各列は "キー,種類,入力可,幅,見出し"。
' 種類 N=数値, T=文字, C=チェック。入力可 1=入力できる列。
Imports System.ComponentModel
Imports System.Globalization

Namespace GrapeCity.Win.ElTabelle

    <TypeConverter(GetType(TemplateDataConverter))>
    Public Class TemplateData
        Friend ReadOnly Columns As New List(Of String())

        Public Sub New(strText As String)
            For Each strCol As String In strText.Split(";"c)
                Columns.Add(strCol.Trim().Split(","c))
            Next
        End Sub
    End Class

    ' resx の文字列から TemplateData を作る。
    Public Class TemplateDataConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            If TypeOf value Is String Then Return New TemplateData(CStr(value))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

End Namespace
