' Property grid editor base whose edit style offers a modal dialog only for editable properties
' that have an instance behind them.
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace CallaNia.EspritAddIns.SolidProperties

    ''' <summary>
    ''' Provides the base for building UITypeEditor's
    ''' </summary>
    Public Class SolidEntityItemsBrowser
        Inherits UITypeEditor

        Public Sub New()
        End Sub

#Region " GetEditStyle "

        ''' <summary>
        ''' A missing context or instance returns None before PropertyDescriptor is read; otherwise
        ''' a read-only property also gets None.
        ''' </summary>
        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            If context Is Nothing OrElse context.Instance Is Nothing Then
                Return UITypeEditorEditStyle.None
            Else
                Return If(context.PropertyDescriptor.IsReadOnly, UITypeEditorEditStyle.None, UITypeEditorEditStyle.Modal)
            End If
        End Function

#End Region

    End Class

End Namespace
