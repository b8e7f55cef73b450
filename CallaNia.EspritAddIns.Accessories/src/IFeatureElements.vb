''' <summary>
''' A feature's elements as a bindable list (FeatureElements implements it).
''' </summary>
Public Interface IFeatureElements(Of T As IFeatureElement)

  ReadOnly Property Elements As System.ComponentModel.BindingList(Of T)

End Interface
