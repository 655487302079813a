' Lets property tools turn a Size into width-comma-height text and back, and list its properties
' as expandable children.
Imports System.ComponentModel

Friend Class SizeConverter
    Inherits ArrayConverter

    Sub New()
    End Sub

    ''' <summary>
    ''' Reports True for every source type. ConvertFrom itself handles only strings and passes
    ''' anything else to the base converter.
    ''' </summary>
    Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Global.System.Type) As Boolean
        Return True
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal cultureInfo As Global.System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Global.System.Type) As Object
        If destinationType.Equals(GetType(String)) Then
            ' The members are bound at run time, so a Size with Width 10 and Height 20 becomes
            ' "10, 20", which ConvertFrom reads back.
            Return value.Width & ", " & value.Height
        End If

        Return MyBase.ConvertTo(context, cultureInfo, value, destinationType)
    End Function

    Public Overrides Function CanConvertTo(ByVal context As Global.System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As Global.System.Type) As Boolean
        If destinationType.Equals(GetType(String)) Then
            Return True
        End If

        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal cultureInfo As Global.System.Globalization.CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is String Then
            ' "10, 20" splits into "10" and " 20", and CInt ignores the leading space. Text with
            ' no comma has no second part, and that failure, like a non-numeric part, lands in the
            ' Catch below.
            Dim s() As String = CType(value, String).Split(",")
            Try
                Return New Size(CInt(s(0)), CInt(s(1)))
            Catch
                ' The whole input string becomes the exception message.
                Throw New InvalidCastException(CType(value, String))
            End Try
        Else
            Return MyBase.ConvertFrom(context, cultureInfo, value)
        End If
    End Function

    Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal Attribute() As Global.System.Attribute) As PropertyDescriptorCollection
        ' Returns every property of the value, regardless of the attribute argument.
        Return TypeDescriptor.GetProperties(value)
    End Function
End Class
