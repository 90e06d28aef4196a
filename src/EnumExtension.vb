' Finds the member of enum T that matches a text. A member with a DescriptionAttribute matches
' only by its description, and any other member matches by its name. The first match in field
' order wins; with no match, the default of T, the zero value, is returned.
Imports System.ComponentModel

Public Module EnumExtension

    Public Function GetValueFromDescription(Of T)(ByRef description As String) As T
        Dim enumType = GetType(T)

        If Not enumType.IsEnum Then Throw New InvalidOperationException()

        For Each field In enumType.GetFields()
            Dim descriptionAttr = DirectCast(System.Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
            If descriptionAttr IsNot Nothing Then
                If descriptionAttr.Description = description Then Return CType(field.GetValue(Nothing), T)
            Else
                If field.Name = description Then Return CType(field.GetValue(Nothing), T)
            End If
        Next

        Return Nothing
    End Function
End Module
