''' <summary>
''' Static helpers that read an enum's values through Enum.GetValues, which orders them by unsigned
''' magnitude, so negative values sort last. The min and max methods take the first or last element
''' directly when there are no negatives and scan all values otherwise. The name-to-value dictionary
''' builds from the values first and falls back to the names when aliased values collide.
''' </summary>
Public Class EnumerationUtilities
    Public Shared Function GetMaxEnumValue(Of T)() As Integer

        Dim Values As Array

        Try
            Values = [Enum].GetValues(GetType(T))
        Catch aex As ArgumentException
            Throw
        End Try

        ' An enum with no members makes GetUpperBound return -1, and GetValue then throws. For
        ' example, values -1, 0 and 5 come back as 0, 5, -1, so the last value is negative and Max
        ' scans to get 5.
        Dim lastValue = CInt(Values.GetValue(Values.GetUpperBound(0)))

        If (lastValue >= 0) Then
            GetMaxEnumValue = lastValue
        Else
            Return Values.Cast(Of Integer).Max()
        End If

    End Function
    Public Shared Function GetMinEnumValue(Of T)() As Integer

        Dim values As Array

        Try
            values = [Enum].GetValues(GetType(T))
        Catch aex As ArgumentException
            Throw
        End Try


        With values

            Dim lastValue = CInt(.GetValue(.GetUpperBound(0)))

            If (lastValue >= 0) Then
                ' With no negative values the order is ascending, so element 0 is the minimum.
                GetMinEnumValue = CInt(.GetValue(0))
            Else
                Return values.Cast(Of Integer).Min()
            End If
        End With

    End Function
    Public Shared Function GetMinMaxEnumValues(Of T)() As Integer()

        Dim values As Array

        Try
            values = [Enum].GetValues(GetType(T))
        Catch ex As ArgumentException
            Throw
        End Try

        With values

            Dim lastValue As Integer = CInt(.GetValue(.GetUpperBound(0)))

            If (lastValue >= 0) Then
                Return New Integer() {
                    CInt(.GetValue(0)),
                    lastValue
                }
            Else
                Dim query = values.Cast(Of Integer)
                Return New Integer() {
                    query.Min(),
                    query.Max()
                }
            End If
        End With

    End Function
    Public Shared Function GetValuesList(Of T)() As IEnumerable(Of T)

        Try
            Return [Enum].GetValues(GetType(T)).Cast(Of T)
        Catch aex As ArgumentException
            Throw
        End Try

    End Function
    Public Shared Function ToDictionary(Of T)() As Dictionary(Of String, T)
        Dim enumType = GetType(T)

        Try
            Dim enumValues = GetValuesList(Of T)()
            ' Two members with the same value, say A = 1 and B = 1, give the same name twice, so
            ' the duplicate key throws. That sends control to the GetNames fallback, which maps A
            ' to 1 and B to 1.
            Return enumValues.ToDictionary(Function(value As T) [Enum].GetName(enumType, value), Function(value) value)
        Catch ex As Exception
            'do nothing
        End Try

        Try
            Dim enumNames = [Enum].GetNames(enumType)
            Return enumNames.ToDictionary(Function(name) name, Function(name) DirectCast([Enum].Parse(enumType, name), T))
        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Shared Function ToDictionary(Of TKey, TValue)(ByVal entries As IEnumerable(Of KeyValuePair(Of TKey, TValue))) As Dictionary(Of TKey, TValue)

        Try
            Return entries.ToDictionary(Function(entry) entry.Key, Function(entry) entry.Value)
        Catch ex As Exception
            ' Null entries or a repeated key return Nothing instead of throwing.
            Return Nothing
        End Try

    End Function

End Class
