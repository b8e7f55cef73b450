' Carries a serializable limit on string content length, with 1024 times 8, that is 8192, as the
' default constant.
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public Class eMergeQuotas
    Public Const DefaultMaxStringContentLength As Integer = 1024 * 8

    <DataMember>
    Public MaxStringContentLength As Integer

    Public Sub New(ByVal maxStringContentLength As Integer)
        MyBase.New()

        Me.MaxStringContentLength = maxStringContentLength
    End Sub
End Class
