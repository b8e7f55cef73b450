' Plain stand-in of the host CAM program's API (not the maker's code): what the Accessories add-in's
' plunge-mill command calls and the rest of the stand-in lacks. A technology made by type holds
' every parameter of its type: one that code reads or sets by CL code for the first time is made
' then, empty, so that it reads as its kind's default (0, False, nothing).

Namespace EspritTechnology

  Partial Public Class Technology
    ''' <summary>
    ''' A parameter by name, by CL code text or by number from 1; a technology made by type (it holds
    ''' the Unit that TechnologyUtility.CreateTechnology gives it) makes a parameter it lacks when
    ''' asked for it by CL code.
    ''' </summary>
    Protected Shadows Function FindItem(index As Object) As Object
      Dim found As Object = MyBase.FindItem(index)
      If found IsNot Nothing OrElse Not (TypeOf index Is String AndAlso IsNumeric(index)) Then Return found
      If Not _items.OfType(Of Parameter)().Any(Function(parameter) parameter.Name = "Unit") Then Return Nothing
      Return AddParameter(New Parameter With {.ClCode = CInt(index), .Name = CStr(index), .Caption = CStr(index)})
    End Function
  End Class

End Namespace
